' Reads a table of tables through a BridgeComms wrapper forced into legacy mode, and detects the
' byte order from the data before it is parsed.
Option Strict On
Option Explicit On

Friend Class BridgeTableOfTables : Inherits TableOfTables

    Private _isLittleEndian As Boolean
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Communications.BridgeTableOfTables")

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(startAddress As UInteger, tableSize As UShort)
        MyBase.New(startAddress, tableSize)
    End Sub

    Public Function IsLegacyBridgeConnection() As Boolean
        Return (Not IsLittleEndian())
    End Function

    Public Overrides Function IsLittleEndian() As Boolean
        Return _isLittleEndian
    End Function

    ''' <summary>
    ''' Call Load before IsLittleEndian or IsLegacyBridgeConnection. Until then the flag is False,
    ''' so the table reports a legacy connection. The byte order is set on the buffer before Parse.
    ''' </summary>
    Public Overrides Sub Load()
        Using bc As New BridgeComms(MyBase.Comm)
            bc.ForceLegacyMode = True
            Dim buffer As DeviceReadData = bc.ReadDevice(MyBase.StartAddress, MyBase.ByteCount)
            _isLittleEndian = MyBase.CheckEndianess(buffer)
            buffer.SetLittleEndian(IsLittleEndian())
            Parse(buffer)
        End Using
    End Sub


End Class
