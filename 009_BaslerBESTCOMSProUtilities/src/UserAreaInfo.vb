''' <summary>
''' Holds a user area's start and end addresses, total size and used size.
''' </summary>
Public Structure UserAreaInfo
    Public StartAddress As UInteger
    Public EndAddress As UInteger
    Public Size As UInteger
    Public UsedSize As UInteger
End Structure
