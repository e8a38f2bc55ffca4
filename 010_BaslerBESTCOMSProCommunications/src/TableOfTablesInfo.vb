''' <summary>
''' Pairs an unsigned 32-bit start address with a 16-bit table size.
''' </summary>
Public Structure TableOfTablesInfo
    Public Property StartAddress As UInteger
    Public Property TableSize As UShort
End Structure
