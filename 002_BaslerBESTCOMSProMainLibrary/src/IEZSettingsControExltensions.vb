''' <summary>
''' Four settings-control operations, numbered zero through three, one value each.
''' </summary>
Public Enum IEZSettingsControExltensions As Integer
    DXSetList = 0
    DXSetAssignmentList = 1
    DXSetValueBlockIO = 2
    DXInitControl = 3
End Enum
