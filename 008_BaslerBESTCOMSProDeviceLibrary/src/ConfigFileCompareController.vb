' Builds a side-by-side settings comparison from the two sources picked in the bound view and
' opens a difference report for them. Initialize must run before CompareSettings, which reads the
' stored view. File names are checked, saved to user settings, then copied with both connection
' types and the security level into a new report window.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

Friend Class ConfigFileCompareController

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.ConfigFileCompareController")

    Public Enum CompareSources
        SettingsFromFile = 0
        SettingsFromDevice = 1
    End Enum


    Private WithEvents _view As ConfigFileCompareView

    Public Sub Initialize(ByVal view As ConfigFileCompareView)
        _view = view
    End Sub

    Public Property SecurityLevel As SecurityLevel

    Public Sub CompareSettings()
        ' Both names are required whatever the chosen source type, so a device source still needs
        ' a file name.
        If String.IsNullOrWhiteSpace(_view.LeftSourceFileName) OrElse String.IsNullOrWhiteSpace(_view.RightSourceFileName) Then
            MsgBox(MLString.ml_string(87, "Please select configuration files to compare"))
            Return
        End If

        ' Saved once validation passes, before the report window is built.
        UserSettings.Get.ConfigFileCompare.LeftFileName = _view.LeftSourceFileName
        UserSettings.Get.ConfigFileCompare.RightFileName = _view.RightSourceFileName

        Dim reportView As New DifferenceReportView
        reportView.LeftConnectionType = _view.LeftSource
        reportView.LeftConnectionSource = _view.LeftDeviceConnection
        reportView.LeftFilename = _view.LeftSourceFileName
        reportView.RightConnectionType = _view.RightSource
        reportView.RightConnectionSource = _view.RightDeviceConnection
        reportView.RightFilename = _view.RightSourceFileName
        ' Read at call time, so set SecurityLevel before calling CompareSettings.
        reportView.SecurityLevel = SecurityLevel
        ' Show opens the report modelessly, so CompareSettings returns without waiting for it to
        ' close.
        reportView.Show(_view.Owner)

    End Sub

End Class
