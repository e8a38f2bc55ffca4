''' <summary>
''' The text shown to the user for an operation's status.
''' </summary>
Public NotInheritable Class StatusUtils

    ''' <summary>
    ''' Private so no instance can be made; the class is used only through its shared function.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Maps each status to one call of ml_string with its own number and English text; the numbers
    ''' run from 340 to 356 in the order of the cases, so no two statuses share a number.
    ''' </summary>
    Public Shared Function GetStatusMessageString(ByVal status As IStatusView.StatusMessages) As String
        Select Case status
            Case IStatusView.StatusMessages.OperationSuccess : Return ml_string(340, "Operation successful")
            Case IStatusView.StatusMessages.UploadSuccess : Return ml_string(341, "Upload successful")
            Case IStatusView.StatusMessages.UploadFailed : Return ml_string(342, "Upload failed")
            Case IStatusView.StatusMessages.CommError : Return ml_string(343, "Communication error")
            Case IStatusView.StatusMessages.ProgrammingError : Return ml_string(344, "Programming error")
            Case IStatusView.StatusMessages.ApplicationError : Return ml_string(345, "Application error")
            ' A user's cancel request is shown as "Canceled by the user" rather than as an error
            ' text.
            Case IStatusView.StatusMessages.ApplicationAbortRequest : Return ml_string(346, "Canceled by the user")
            Case IStatusView.StatusMessages.AccessDenied : Return ml_string(347, "Access denied")
            Case IStatusView.StatusMessages.FileNotCompatible : Return ml_string(348, "File not compatible")
            Case IStatusView.StatusMessages.InvalidDevice : Return ml_string(349, "Invalid device")
            Case IStatusView.StatusMessages.InvalidDeviceResponse : Return ml_string(350, "Invalid device response")
            Case IStatusView.StatusMessages.StyleUpgradeSuccess : Return ml_string(351, "Style upgrade successful")
            Case IStatusView.StatusMessages.StyleUpgradeFailed : Return ml_string(352, "Style upgrade failed")
            Case IStatusView.StatusMessages.SerialNumberError : Return ml_string(353, "Serial number error")
            Case IStatusView.StatusMessages.StyleNumberError : Return ml_string(354, "Style number error")
            ' The text here does not repeat the member's name: NoTestsRun is shown as "Not run".
            Case IStatusView.StatusMessages.NoTestsRun : Return ml_string(355, "Not run")
            ' Any value not named above, such as an integer cast to the enum, gets number 356 and
            ' "Unknown", so no status leaves the Select without a return.
            Case Else : Return ml_string(356, "Unknown")
        End Select
    End Function

End Class
