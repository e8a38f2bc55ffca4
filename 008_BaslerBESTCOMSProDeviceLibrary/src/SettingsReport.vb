' When the report is shown, it fills its Settings data set from the assigned Device, filtered by
' ConfigurationType, so set both properties before the Shown event fires.
Imports Basler.BESTCOMSPro.Utilities

Friend Class SettingsReport
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.SettingsReport")

#Region "Properties"

    ''' <summary>
    ''' Defaults to ConfigType.NA (-1), which Fill receives unchanged if never set.
    ''' </summary>
    Public Property ConfigurationType As ConfigType = ConfigType.NA

    Public Property Device As Basler.BESTCOMSPro.Device.IDevice

#End Region


    Private Sub LoadSettings(device As Basler.BESTCOMSPro.Device.IDevice)
        SettingsDataSetExtensions.Fill(Me.Settings, device, Me.ConfigurationType)
    End Sub

    Private Sub SettingsReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' With no Device assigned, the Settings data set is left unfilled instead of failing.
        If (Not Me.Device Is Nothing) Then
            LoadSettings(Me.Device)
        End If
    End Sub

End Class
