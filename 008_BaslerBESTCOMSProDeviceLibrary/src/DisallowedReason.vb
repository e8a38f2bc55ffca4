''' <summary>
'''     Encapsulates a single reason that a port is not available for replacement, paste, etc.
''' </summary>
Friend Class DisallowedReason
    ''' <summary>
    ''' Selects which message template GetMessage uses.
    ''' </summary>
    Private ReadOnly _code As DisallowCode

    ''' <summary>
    ''' Text substituted for {0} in the message, such as a block or port name or the required
    ''' security level.
    ''' </summary>
    Private ReadOnly _context As String

    ''' <summary>
    ''' Port the reason belongs to. It is kept for lookup and does not appear in the message.
    ''' </summary>
    Private ReadOnly _portName As String

    Public Sub New(ByVal portName As String,
                   ByVal code As DisallowCode,
                   ByVal context As String)
        _code = code
        _context = context
        _portName = portName
    End Sub

    Public ReadOnly Property Code() As DisallowCode
        Get
            Return _code
        End Get
    End Property

    Public ReadOnly Property Context() As String
        Get
            Return _context
        End Get
    End Property

    Public ReadOnly Property PortName() As String
        Get
            Return _portName
        End Get
    End Property

    ''' <summary>
    ''' Builds the user-facing text from Code, with Context filled in. For example, code
    ''' PortDoesNotExist with context "P1" gives "Port P1 does not exist in the destination". A code
    ''' missing from the Select Case returns an empty string.
    ''' </summary>
    Public Function GetMessage() As String
        Dim disallowedReasonMessage As String = String.Empty
        Select Case Code
            Case DisallowCode.AssignedBlockDoesNotExist
                disallowedReasonMessage = String.Format("Assignment source block {0} does not exist in the destination", Context)
            Case DisallowCode.AssignedBlockIsNotAssigned
                disallowedReasonMessage = String.Format("Assignment source block {0} is not assigned in the destination", Context)
            Case DisallowCode.AssignedPortDoesNotExist
                disallowedReasonMessage = String.Format("Assignment source port {0} does not exist in the destination", Context)
            Case DisallowCode.BlockDoesNotExist
                disallowedReasonMessage = String.Format("Block {0} does not exist in the destination", Context)
            Case DisallowCode.BlockIsNotAssigned
                disallowedReasonMessage = String.Format("Block {0} is not assigned in the destination", Context)
            Case DisallowCode.InvalidSecurityLevel
                disallowedReasonMessage = String.Format("Security Level {0} is required", Context)
            Case DisallowCode.PortDoesNotExist
                disallowedReasonMessage = String.Format("Port {0} does not exist in the destination", Context)
        End Select

        Return disallowedReasonMessage
    End Function
End Class
