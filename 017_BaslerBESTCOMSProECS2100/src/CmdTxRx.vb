' Holds a command revision string and the file checksum command name for this partial class; its
' other regions declare nothing.
Partial Friend Class CmdTxRx

#Region "Constants"

    Public Const CMD_REVISION As String = "1.0"
    Public Const FILE_CHECKSUM_COMMAND As String = "fchecksum"   'Extension command. Uses ReadFile instead of CmdRx

#End Region

#Region "Commands May Be Implemented In Derived Classes"

#End Region

#Region "Methods"

#End Region

#Region "Event Subscribers"

#End Region

#Region "Properties"
#End Region

End Class
