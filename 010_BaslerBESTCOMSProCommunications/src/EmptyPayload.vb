''' <summary>
''' Stands in where a file-operations payload is needed but no data is carried: it always returns a
''' single zero byte, reports a byte count of one and is always valid.
''' </summary>
Public Class EmptyPayload
    Implements IFileOperationsPayload

    Public Sub New()
    End Sub

    Public ReadOnly Property Payload As List(Of Byte) Implements IFileOperationsPayload.Payload
        Get
            Return New List(Of Byte) From {&H0}
        End Get
    End Property

    Public ReadOnly Property PayloadByteCount As Integer Implements IFileOperationsPayload.PayloadByteCount
        Get
            Return 1
        End Get
    End Property

    Public ReadOnly Property Valid As Boolean Implements IFileOperationsPayload.Valid
        Get
            Return True
        End Get
    End Property
End Class
