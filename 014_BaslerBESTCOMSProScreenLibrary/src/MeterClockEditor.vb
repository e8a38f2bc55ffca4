''' <summary>
''' Dialog for setting the controller's clock. ShowDialog seeds the date and time pickers and starts
''' a one-second timer. While the dialog is open, each tick either copies the PC clock into the
''' pickers or advances the entered time. Upload writes the combined date and time to the
''' application's product info. The timer is stopped on close and disposed in FormClosing.
''' </summary>
Public Class MeterClockEditor
    Private _app As MainLibrary.IApplication
    Private WithEvents _clockTimer As New Timers.Timer(1000)

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.MeterClockEditor")

#Region "Initialization"
    Public Overloads Function ShowDialog(ByVal owner As Form, ByVal app As MainLibrary.IApplication, ByVal rtDate As Date, ByVal rtTime As Date) As DialogResult
        _app = app
        ' A picker's Value may not fall before its MinDate, so MinDate is set before the incoming
        ' date is assigned.
        uiDate.MinDate = Convert.ToDateTime("1/1/1900")
        uiDate.Value = rtDate
        uiTime.Value = rtTime
        ' Setting the form as SynchronizingObject makes Elapsed run on the UI thread, so the
        ' handler can update the pickers directly.
        _clockTimer.SynchronizingObject = Me
        _clockTimer.Start()
        Return MyBase.ShowDialog(owner)
    End Function
#End Region

    Private Sub _clockTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _clockTimer.Elapsed
        If uiUsePcTime.Checked Then
            uiTime.Value = DateTime.Now
            uiDate.Value = DateTime.Now
        ElseIf Not uiManualSet.Checked AndAlso uiManualSetAndUpdate.Checked Then
            ' In auto-advance mode, the shown time moves forward by the timer interval and both
            ' pickers take the result. For example, 23:59:59 on 31 Dec becomes 00:00:00 on 1 Jan.
            Dim newTime As New DateTime(uiDate.Value.Year, uiDate.Value.Month, uiDate.Value.Day, uiTime.Value.Hour, uiTime.Value.Minute, uiTime.Value.Second)
            newTime = newTime.AddMilliseconds(_clockTimer.Interval)
            uiTime.Value = newTime
            uiDate.Value = newTime
        End If
    End Sub

    Private Sub MeterClockEditor_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _clockTimer.Stop()
        _clockTimer.Dispose()
    End Sub

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click
        _clockTimer.Stop()
        Me.Close()
    End Sub

    Private Sub uiUsePcTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiUsePcTime.CheckedChanged
        ClockSourceChanged()
    End Sub

    ''' <summary>
    ''' The pickers are locked while the PC clock is followed, because every timer tick overwrites
    ''' them.
    ''' </summary>
    Private Sub ClockSourceChanged()
        If uiUsePcTime.Checked Then
            uiTime.Enabled = False
            uiDate.Enabled = False
        Else
            uiTime.Enabled = True
            uiDate.Enabled = True
        End If
    End Sub

    Private Sub uiUploadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiUploadData.Click
        ' Only whole seconds are sent. A failure is logged and shown, and the dialog stays open either way.
        Dim newTime As New DateTime(uiDate.Value.Year, uiDate.Value.Month, uiDate.Value.Day, uiTime.Value.Hour, uiTime.Value.Minute, uiTime.Value.Second)
        Try
            _app.ProductInfo.ControllerTime = newTime
        Catch ex As Exception
            log.Error(ex)
            MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
