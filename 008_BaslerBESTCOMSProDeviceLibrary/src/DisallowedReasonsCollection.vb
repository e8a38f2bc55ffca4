' Stores at most one DisallowedReason per port name for each device side, in separate left and
' right dictionaries. Add records a reason under the chosen side, and GetMessage looks it up on
' the same side and turns it into text.
Imports DevExpress.XtraGrid.Views.Grid
''' <summary>
'''     Encapsulates all reasons each port cannot be transferred to the other device
''' </summary>
Friend Class DisallowedReasonsCollection
    Private ReadOnly _leftReasons As Dictionary(Of String, DisallowedReason)

    Private ReadOnly _rightReasons As Dictionary(Of String, DisallowedReason)

    Public Sub New()
        _leftReasons = New Dictionary(Of String, DisallowedReason)()
        _rightReasons = New Dictionary(Of String, DisallowedReason)()
    End Sub

    ''' <summary>
    ''' The indexer assignment replaces any earlier reason for the same port on that side, so only
    ''' the last reason added is kept. A side value other than left or right is ignored.
    ''' </summary>
    Public Sub Add(ByVal portName As String,
                   ByVal code As DisallowCode,
                   ByVal context As String, ByVal side As DifferenceReportController.DeviceSide)
        Select Case side
            Case DifferenceReportController.DeviceSide.DeviceLeft
                _leftReasons(portName) = New DisallowedReason(portName, code, context)
            Case DifferenceReportController.DeviceSide.DeviceRight
                _rightReasons(portName) = New DisallowedReason(portName, code, context)
        End Select
    End Sub

    ''' <summary>
    ''' Returns String.Empty when the port has no stored reason on the given side, or when the side
    ''' is neither left nor right.
    ''' </summary>
    Public Function GetMessage(ByVal portName As String, ByVal side As DifferenceReportController.DeviceSide) As String
        Dim reason As DisallowedReason = Nothing
        Dim message As String = String.Empty
        Select Case side
            Case DifferenceReportController.DeviceSide.DeviceLeft
                If _leftReasons.TryGetValue(portName, reason) Then
                    message = reason.GetMessage()
                End If
            Case DifferenceReportController.DeviceSide.DeviceRight
                If _rightReasons.TryGetValue(portName, reason) Then
                    message = reason.GetMessage()
                End If
        End Select
        Return message
    End Function

End Class
