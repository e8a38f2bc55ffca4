''' <summary>
''' Two database assignment property kinds, with fixed values 1 and 102.
''' </summary>
Public Enum DBAssignmentPropertyTypeEnum
    DefaultType = 1
    AlternateAssgn = 102
End Enum
