''' <summary>
''' Numeric key for the RTM logic block's RATE entry, fixed at 6.
''' </summary>
Friend Enum RTM_LogicBlockKeys
    RATE = 6
End Enum
