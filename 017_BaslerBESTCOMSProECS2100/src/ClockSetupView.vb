' Shows the PC's clock and the controller's clock side by side, and lets the user set the
' controller's clock to the current moment in a chosen time zone. Initialize must run first,
' because it stores the application and controller that every later method reads. Both buttons end
' in RefreshClock, which rereads both clocks and reapplies the controller's editability to the
' set-time controls.
Imports Basler.BESTCOMSPro.MainLibrary

Friend Class ClockSetupView
    Inherits BaseSettingsView

    Private _app As IApplication
    Private _controller As ClockSetupController
    ''' <summary>
    ''' Holds MinValue at zero offset until the first RefreshClock replaces it.
    ''' </summary>
    Private _controllerTime As DateTimeOffset = New DateTimeOffset(DateTime.MinValue, TimeSpan.Zero)

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
        _app = controller.App
        _controller = TryCast(controller, ClockSetupController)
        SetControlEnable()
        LoadTimeZones()
    End Sub

    ''' <summary>
    '''  public method to allow controller to refresh clocks
    ''' </summary>
    Public Sub RefreshClock()
        LoadClock()
        SetControlEnable()
    End Sub

    Private Sub SetControlEnable()
        ' Only the set button and zone picker are locked; refresh stays usable on a read-only
        ' screen.
        Dim isEditable As Boolean = _controller.IsScreenEditable

        uiSetTime.Enabled = isEditable
        uiControllerTimeZone.Enabled = isEditable
    End Sub

    Private Sub LoadClock()
        uiPcTime.Text = DateTimeOffset.Now.ToLocalTime.ToString("F")
        uiPcTimeZone.Text = TimeZoneInfo.Local.ToString()

        ' The offset is taken from the DateTime's Kind, so Utc gets zero and Local or Unspecified
        ' gets the PC's offset.
        _controllerTime = New DateTimeOffset(_app.ProductInfo.ControllerTime)

        uiControllerTime.Text = _controllerTime.ToString("F")
    End Sub

    Private Sub LoadTimeZones()
        uiControllerTimeZone.Items.Clear()

        Dim zones As ObjectModel.ReadOnlyCollection(Of TimeZoneInfo) = TimeZoneInfo.GetSystemTimeZones
        For Each zone As TimeZoneInfo In zones
            uiControllerTimeZone.Items.Add(zone)

            ' Preselects the PC's zone, matched by Id.
            If zone.Id = TimeZoneInfo.Local.Id Then
                uiControllerTimeZone.SelectedItem = zone
            End If
        Next
        ' The PC's own zone is not always among the system's zones (Mono's list holds no Etc/UTC).
        If uiControllerTimeZone.SelectedItem Is Nothing Then uiControllerTimeZone.SelectedIndex = uiControllerTimeZone.Items.Add(TimeZoneInfo.Local)
    End Sub

    Private Sub uiRefresh_Click(sender As Object, e As EventArgs) Handles uiRefresh.Click
        RefreshClock()
    End Sub

    Private Sub uiSetTime_Click(sender As Object, e As EventArgs) Handles uiSetTime.Click
        ' Converts the present instant to the chosen zone and drops the offset, so the controller
        ' gets that zone's wall time: 12:00 UTC with a UTC+2 zone sends 14:00.
        _app.ProductInfo.ControllerTime = TimeZoneInfo.ConvertTime(DateTimeOffset.Now, TryCast(uiControllerTimeZone.SelectedItem, TimeZoneInfo)).DateTime
        RefreshClock()
    End Sub

End Class
