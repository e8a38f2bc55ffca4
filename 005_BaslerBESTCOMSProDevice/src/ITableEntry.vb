Public Interface ITableEntry
    ''' <summary>
    ''' All four range members are settable, so nothing here keeps ByteCount consistent with the
    ''' addresses.
    ''' </summary>
    Property ByteCount As Integer

    Property Name As String

    Property StartAddress As UInt32
    ''' <summary>
    ''' Gets and sets the ending address, so that BESTCOMSPro can know how many bytes to read.
    ''' </summary>
    Property EndAddress As UInt32

    Property Valid As Boolean
End Interface
