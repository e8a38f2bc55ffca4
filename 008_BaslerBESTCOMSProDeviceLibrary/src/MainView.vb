' MainView is a modeless form that gets a Basler device, either by connecting over Modbus
' (directly or through a bridge) or by loading a configuration file, and then opens settings,
' detail and validation reports on it. Each connect handler takes parameters from a ConnectDialog,
' clones them, wraps them in a ModbusConnection on a new BaslerDevice and passes that device to
' LoadTableOfTables, which reads its tables and marks the configuration Expanded. A file load runs
' on a WaitView and resets the configuration type to Unknown. Direct and file devices live in
' _device and bridge devices in _bridge, with _isBridgeConnect choosing which one the settings
' report uses. Both devices are disposed when the form is disposed.
#Region "Imports"

Imports BE = Basler.BESTCOMSPro
Imports BEC = Basler.BESTCOMSPro.Communications
Imports BECt = Basler.BESTCOMSPro.ccTool
Imports BED = Basler.BESTCOMSPro.Device
Imports BEU = Basler.BESTCOMSPro.Utilities
Imports CSettings = Basler.ConfigSettings
Imports TraceX = Basler.TracerX

#End Region

Public Class MainView

#Region "Properties and variables"

    Private _ccTool As BECt.Shell.IccTool
    Private _device As BED.IDevice
    Private _bridge As BED.IDevice

    ''' <summary>
    ''' Unknown after a file load and Expanded after any table read; each report copies this value
    ''' when it is opened.
    ''' </summary>
    Private _configType As Utilities.ConfigType = Utilities.ConfigType.Unknown
    ''' <summary>
    ''' Set only once a bridge connection has been fully chosen; a direct connect clears it before
    ''' its dialog even opens.
    ''' </summary>
    Private _isBridgeConnect As Boolean


    Private ReadOnly log As TraceX.Logger =
        TraceX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.MainView")

#End Region

#Region "Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shadows the base ShowDialog so the view opens modeless and returns OK at once, whatever the
    ''' user later does in the form.
    ''' </summary>
    Public Shadows Function ShowDialog(
        owner As Windows.Forms.IWin32Window,
        ccTool As BECt.Shell.IccTool) As Windows.Forms.DialogResult

        _ccTool = ccTool
        ' Modeless dialog so can navigate BESTCOMSPro while report is open
        MyBase.Show(owner)
        Return Windows.Forms.DialogResult.OK

    End Function

#Region "Events"

    Private Sub uiClose_Click(sender As Object, e As EventArgs) Handles uiClose.Click

        Close()

    End Sub


    Private Sub uiConnect_Click(sender As Object, e As EventArgs) Handles uiConnect.Click

        ' Cleared first, so after any direct-connect attempt, even a cancelled one, the settings
        ' report falls back to _device.
        _isBridgeConnect = False
        Dim connectionParms As BEC.IConnectionParms = Nothing

        Using connectDialog As New BEC.ConnectDialog
            If connectDialog.ShowDialog(
                Me, False, 3, BEC.ConnectionMethod.Basler,
                False, BEC.BaseHost.HostList) = DialogResult.OK Then

                ' The parameters are cloned because the dialog that owns them is disposed when the
                ' Using block ends.
                connectionParms = DirectCast(connectDialog.ConnectionParms.Clone, BEC.IConnectionParms)

            End If
        End Using

        If connectionParms IsNot Nothing Then
            ' The previous device is disposed before it is replaced, so its connection is
            ' released.
            If _device IsNot Nothing Then
                _device.Dispose()
                _device = Nothing
            End If

            ' A BaslerDevice is built only when the ccTools option is unchecked; otherwise _device
            ' stays Nothing when the tables are loaded.
            If uiUseCCTools.Checked = False Then
                _device = New BED.BaslerDevice() With {
                    .Connection = New BEC.ModbusConnection(connectionParms)
                }
            End If
            LoadTableOfTables(_device)
        End If

    End Sub

    ''' <summary>
    ''' Connects to a device through a Basler bridge. The device read this way is kept apart
    ''' from _device and is the one the settings report shows while the bridge flag is set.
    ''' </summary>
    Private Sub uiBridge_Click(sender As Object, e As EventArgs) Handles uiBridge.Click

        Dim connectionParms As BEC.IConnectionParms = Nothing

        Using connectDialog As New BEC.ConnectDialog
            If connectDialog.ShowDialog(
                Me, False, 3, BEC.ConnectionMethod.Basler,
                False, BEC.BaseHost.HostList) = DialogResult.OK Then

                connectionParms = DirectCast(connectDialog.ConnectionParms.Clone, BEC.IConnectionParms)

            End If
        End Using

        If connectionParms IsNot Nothing Then
            Using bridgeDialog As New BEC.BridgeConnectDialog
                ' Declining the bridge choice returns here, leaving the existing _bridge and the
                ' bridge flag as they were.
                If bridgeDialog.Initialize(connectionParms) <> DialogResult.OK Then
                    Return
                End If
                connectionParms.IsBridgeConnect = True
                connectionParms.BridgeNumber = bridgeDialog.BridgeChoosen
            End Using

            If _bridge IsNot Nothing Then
                _bridge.Dispose()
                _bridge = Nothing
            End If

            ' The flag is set before the tables are read, so the settings report uses this bridge
            ' device even if that read is cancelled.
            _isBridgeConnect = True
            _bridge = New BED.BaslerDevice() With {
                .Connection = New BEC.ModbusConnection(connectionParms)
            }
            LoadTableOfTables(_bridge)
        End If

    End Sub

    Private Sub uiDetailReport_Click(sender As Object, e As EventArgs) Handles uiDetailReport.Click

        If _device IsNot Nothing Then
            ' Reads only _device; a bridge-connected device is never shown in the detail report.
            Dim reportForm = New ReportViewer() With {
                .Device = _device,
                .ConfigurationType = _configType,
                .ReportType = ReportViewer.ReportTypes.Detail
            }
            reportForm.Show()
        End If

    End Sub

    Private Sub uiLoadFile_Click(sender As Object, e As EventArgs) Handles uiLoadFile.Click

        Using log.VerboseCall()

            Dim configFilename As String = String.Empty
            Using openFileDialog As New OpenFileDialog
                If (openFileDialog.ShowDialog() = DialogResult.OK) Then
                    configFilename = openFileDialog.FileName
                End If

                ' if the file name isn't null or empty.
                If Not String.IsNullOrWhiteSpace(configFilename) Then
                    ' WaitView calls LoadConfigFile with the file name as its argument and stays
                    ' modal until that method calls the close delegate.
                    Using waitView As New Utilities.WaitView

                        waitView.InitializeStatus(
                            "Loading...",
                            "*EMPTY*",
                            "*EMPTY*",
                            False,
                            100,
                            1,
                            True,
                            AddressOf LoadConfigFile,
                            configFilename)

                        waitView.UseWaitCursor = True
                        waitView.ShowDialog(Me)
                        Return
                    End Using
                Else
                    Return
                End If
            End Using
        End Using

    End Sub

    Private Sub uiSaveFile_Click(sender As Object, e As EventArgs) Handles uiSaveFile.Click

        Using log.VerboseCall()
            If _device IsNot Nothing Then
                Dim configFilename As String = String.Empty
                Using saveFileDialog As New SaveFileDialog
                    If (saveFileDialog.ShowDialog() = DialogResult.OK) Then
                        configFilename = saveFileDialog.FileName
                    End If

                    If Not String.IsNullOrWhiteSpace(configFilename) Then
                        ' Only _device is saved; a cancelled or blank file name writes nothing.
                        _device.SaveConfigFile(configFilename)
                    End If
                    Return
                End Using
            End If
        End Using

    End Sub

    Private Sub uiSettings_Click(sender As Object, e As EventArgs) Handles uiSettings.Click

        Using log.VerboseCall()
            ' The bridge device takes precedence whenever the flag is set and a bridge device
            ' exists.
            If _isBridgeConnect AndAlso (_bridge IsNot Nothing) Then
                Dim settingsReport As New SettingsReport
                settingsReport.Device = _bridge
                settingsReport.ConfigurationType = _configType
                settingsReport.Show()
            ElseIf _device IsNot Nothing Then
                Dim settingsReport As New SettingsReport
                settingsReport.Device = _device
                settingsReport.ConfigurationType = _configType
                settingsReport.Show()
            End If

        End Using

    End Sub

    Private Sub uiValidationReport_Click(sender As Object, e As EventArgs) _
            Handles uiValidationReport.Click

        Using log.VerboseCall()

            ' Like the detail report, this uses _device only and does nothing when no device is
            ' loaded or connected.
            If _device IsNot Nothing Then
                Dim reportForm = New ReportViewer() With {
                    .Device = _device,
                    .ConfigurationType = _configType,
                    .ReportType = ReportViewer.ReportTypes.Validation
                }
                reportForm.Show()
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Releases both devices and their connections when the form goes away; reports already opened
    ''' keep their own references.
    ''' </summary>
    Private Sub MainView_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        If _device IsNot Nothing Then
            _device.Dispose()
            _device = Nothing
        End If
        If _bridge IsNot Nothing Then
            _bridge.Dispose()
            _bridge = Nothing
        End If
    End Sub

    Private Sub MainView_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The checkbox starts from the stored user setting; LoadTableOfTables writes the checkbox
        ' back to that setting.
        uiUseFileDefs.Checked = CSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile
        ' The ccTools option is enabled only if the ccToolDevice assembly can be loaded.
        uiUseCCTools.Enabled = ccToolDeviceProjectExists()
    End Sub

    Private Sub LoadConfigFile(
        closeFormDelegate As BEU.WaitView.CloseFormDelegate, waitView As BEU.IStatusView, args As Object)

        ' args is the file name that uiLoadFile_Click passed to the WaitView.
        Dim configFile As String = args.ToString()

        Try
            ' A blank or missing file leaves the current device and configuration type unchanged.
            If Not String.IsNullOrWhiteSpace(configFile) AndAlso
               IO.File.Exists(configFile) Then
                If _device IsNot Nothing Then
                    _device.Dispose()
                    _device = Nothing
                End If
                If uiUseCCTools.Checked = False Then
                    _device = New BED.BaslerDevice
                End If
                _device.LoadConfigFile(configFile)
                ' A file load reads no tables from a device, so the configuration type returns to
                ' Unknown.
                _configType = Utilities.ConfigType.Unknown
            End If
        Finally
            ' Runs even if loading throws, so the wait dialog always closes.
            closeFormDelegate()
        End Try

    End Sub

    Private Sub LoadTableOfTables(device As BED.IDevice)

        Using log.VerboseCall()

            ' The checkbox is saved to user settings before the dialog reads from the device.
            CSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile = uiUseFileDefs.Checked

            Dim result As DialogResult = DialogResult.Cancel

            Using loadDialog As New LoadTableOfTablesDialog()

                result = loadDialog.ShowDialog(Me, device)
                log.VerboseFormat("result: {0}", result)

                ' Cancel reports "Cancelled", OK shows nothing, and any other result is reported
                ' as a read error.
                If result = DialogResult.Cancel Then
                    MessageBox.Show("Cancelled")
                ElseIf result = DialogResult.OK Then
                Else
                    MessageBox.Show("Error reading tables from device")
                End If

                ' Set to Expanded whatever the dialog returned, including Cancel and error
                ' results.
                _configType = Utilities.ConfigType.Expanded

            End Using
        End Using


    End Sub


    Private Function ccToolDeviceProjectExists() As Boolean

        Using log.VerboseCall()
            Dim result As Boolean = False

            Try
                ' Assembly.Load throws when the assembly cannot be found; the Catch below logs
                ' that and the result stays False.
                If System.Reflection.Assembly.Load("Basler.BESTCOMSPro.ccToolDevice") IsNot Nothing Then
                    result = True
                End If
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return result
        End Using

    End Function

#End Region

    Private Sub uiSpecialTest_Click(sender As Object, e As EventArgs) _
        Handles uiSpecialTest.Click

        Dim connectionParms As BEC.IConnectionParms = Nothing

        Using connectDialog As New BEC.ConnectDialog
            If connectDialog.ShowDialog(
                Me, False, 3, BEC.ConnectionMethod.Basler,
                False, BEC.BaseHost.HostList) = DialogResult.OK Then

                connectionParms = DirectCast(connectDialog.ConnectionParms.Clone, BEC.IConnectionParms)

            End If
        End Using

        If connectionParms IsNot Nothing Then
            Using test As New DownloadTester()
                ' The tester gets its own new connection and uses neither _device nor _bridge.
                test.ShowDialog(Me, New BEC.ModbusConnection(connectionParms))
            End Using
        End If

    End Sub

#End Region

End Class
