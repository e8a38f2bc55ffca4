' The form lets the user pick two configuration sources, left and right, and then asks a
' controller to compare them. Each side is either a settings file chosen through an open-file
' dialog or a device chosen through a connect dialog. Show must be called first, because it
' creates the controller and passes it this form and the security level. The controller reads the
' user's choices back through the Friend properties: the source kind from the combo index, the
' file name from the text box, and the stored connection parameters. The folder of the last opened
' file is saved in user settings and used as the starting folder for the next file dialog.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.ConfigSettings
Imports System.IO
Imports Basler.BESTCOMSPro.Utilities

Public Class ConfigFileCompareView

    ''' <summary>
    ''' Created only in Show, so if the form is displayed some other way it stays Nothing and the
    ''' Compare button does nothing.
    ''' </summary>
    Private _controller As ConfigFileCompareController

    ''' <summary>
    ''' Set only when a connect dialog returns OK, and holds the clone made before that dialog is
    ''' disposed. It stays Nothing until a device is selected on that side.
    ''' </summary>
    Private _leftConnectionParms As IConnectionParms
    Private _rightConnectionParms As IConnectionParms

    ''' <summary>
    ''' Initialize runs before the security level is set and before the form is shown, so the
    ''' controller is in place before any button click can reach it.
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal securityLevel As Byte)
        _controller = New ConfigFileCompareController()
        _controller.Initialize(Me)
        _controller.SecurityLevel = securityLevel
        MyBase.Show(owner)
    End Sub

#Region "Public Properties"
    Friend ReadOnly Property LeftDeviceConnection() As IConnectionParms
        Get
            Return _leftConnectionParms
        End Get
    End Property

    Friend ReadOnly Property LeftSource() As ConfigFileCompareController.CompareSources
        Get
            ' Only index 0 means a file. Any other index, including -1 when nothing is selected,
            ' is reported as a device source.
            If uiLeftSourceSelect.SelectedIndex = 0 Then
                Return ConfigFileCompareController.CompareSources.SettingsFromFile
            Else
                Return ConfigFileCompareController.CompareSources.SettingsFromDevice
            End If

        End Get
    End Property

    Friend ReadOnly Property LeftSourceFileName() As String
        Get
            ' The same text box shows either a file path or the device connection's description,
            ' so this is a file name only when LeftSource is SettingsFromFile.
            Return uiLeftSource.Text

        End Get
    End Property

    Friend ReadOnly Property RightDeviceConnection() As IConnectionParms
        Get
            Return _rightConnectionParms
        End Get
    End Property

    Friend ReadOnly Property RightSource() As ConfigFileCompareController.CompareSources
        Get
            ' Same mapping as the left side: index 0 is a file, and anything else is a device.
            If uiRightSourceSelect.SelectedIndex = 0 Then
                Return ConfigFileCompareController.CompareSources.SettingsFromFile
            Else
                Return ConfigFileCompareController.CompareSources.SettingsFromDevice
            End If

        End Get
    End Property

    Friend ReadOnly Property RightSourceFileName() As String
        Get
            Return uiRightSource.Text

        End Get
    End Property
#End Region


    Private Sub uiLeftOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                        Handles uiLeftOpen.Click
        Dim strPath As String

        strPath = GetConfigurationFile()

        ' An empty path means the file dialog was cancelled, so the current text is kept.
        If Not String.IsNullOrEmpty(strPath) Then
            'if left source is a file, set value.

            uiLeftSource.Text = strPath


        End If
    End Sub

    Private Sub uiRightOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                                        Handles uiRightOpen.Click
        Dim strPath As String

        strPath = GetConfigurationFile()

        If Not String.IsNullOrEmpty(strPath) Then

            uiRightSource.Text = strPath

        End If
    End Sub

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click

        DialogResult = System.Windows.Forms.DialogResult.OK

        Close()

    End Sub

    Private Sub uiCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCompare.Click

        If _controller Is Nothing Then
            Return
        End If

        ' The wait cursor and disabled buttons stop a second compare or a close while
        ' CompareSettings runs on the UI thread. They are restored after it returns.
        Cursor = Cursors.WaitCursor
        uiCompare.Enabled = False
        uiClose.Enabled = False

        _controller.CompareSettings()

        Cursor = Cursors.Default
        uiCompare.Enabled = True
        uiClose.Enabled = True

    End Sub

    Private Sub uiLeftSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiLeftSelect.Click
        Using leftConnectDialog As ConnectDialog = New ConnectDialog()
            ' The combined flags let the dialog offer serial, Ethernet and simulated connections.
            Dim cMethod As ConnectionMethod = ConnectionMethod.Serial Or ConnectionMethod.Ethernet Or ConnectionMethod.Simulation
            'get new device connections
            If leftConnectDialog.ShowDialog(Me, False, 3, cMethod, False, BaseHost.HostList) = System.Windows.Forms.DialogResult.OK Then
                'clone the new device connection
                _leftConnectionParms = CType(leftConnectDialog.ConnectionParms.Clone, IConnectionParms)
                uiLeftSource.Text = _leftConnectionParms.ToString()
            End If
        End Using
    End Sub

    Private Sub uiLeftSourceSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiLeftSourceSelect.SelectedIndexChanged
        ' Index 0 enables browsing for a file and index 1 enables the device group. Any other
        ' index disables both.
        uiLeftOpen.Enabled = (uiLeftSourceSelect.SelectedIndex = 0)
        uiLeftDownloadGroup.Enabled = (uiLeftSourceSelect.SelectedIndex = 1)
    End Sub

    Private Sub uiRightSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRightSelect.Click
        Using rightConnectDialog As ConnectDialog = New ConnectDialog()
            Dim cMethod As ConnectionMethod = ConnectionMethod.Serial Or ConnectionMethod.Ethernet Or ConnectionMethod.Simulation
            'get new device connections
            If rightConnectDialog.ShowDialog(Me, False, 3, cMethod, False, BaseHost.HostList) = System.Windows.Forms.DialogResult.OK Then
                'clone the new device connection
                _rightConnectionParms = CType(rightConnectDialog.ConnectionParms.Clone, IConnectionParms)
                uiRightSource.Text = _rightConnectionParms.ToString()
            End If
        End Using

    End Sub

    Private Sub uiRightSourceSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRightSourceSelect.SelectedIndexChanged
        uiRightOpen.Enabled = (uiRightSourceSelect.SelectedIndex = 0)
        uiRightDownloadGroup.Enabled = (uiRightSourceSelect.SelectedIndex = 1)
    End Sub

    ''' <summary>
    ''' Returns the full path chosen by the user, or an empty string when the dialog is cancelled.
    ''' Both Open handlers test for that empty result.
    ''' </summary>
    Private Function GetConfigurationFile() As String
        Dim strPath As String = String.Empty
        Dim dlgTitle As String
        Dim filterString As String

        filterString = MLString.ml_string(116, "BESTCOMSPro Configuration File (*.bpf)|*.bpf")
        ' The "|" joins two filter pairs, so the dialog lists .bpf first and opens with it
        ' selected.
        filterString = filterString & "|"
        filterString = filterString & MLString.ml_string(117, "Controller Configuration File (*.ccf)|*.ccf")

        dlgTitle = MLString.ml_string(118, "Open Configuration File")

        Using fileDlg As System.Windows.Forms.OpenFileDialog = New System.Windows.Forms.OpenFileDialog() With {.InitialDirectory = GetInitialFolder(), .Title = dlgTitle, .Filter = filterString}
            If fileDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                strPath = fileDlg.FileName
                ' The next dialog starts from this file's folder.
                UserSettings.Get.Core.LastConfigFilePath = Path.GetDirectoryName(Path.GetFullPath(fileDlg.FileName))
            End If
        End Using

        Return strPath
    End Function

    ''' <summary>
    ''' Gets the initial folder.
    ''' </summary>
    Private Shared Function GetInitialFolder() As String

        ' Fallback order: the last used folder, then the first configured config path, then a
        ' fixed folder under the user's Documents.
        Dim initialFolder As String

        'Use the last used config file path if not empty.
        initialFolder = UserSettings.Get.Core.LastConfigFilePath

        'If the last config file path was empty, get the first config file path from UserSettings.
        If String.IsNullOrWhiteSpace(initialFolder) Then
            ' FirstOrDefault gives Nothing when the list is empty, and the whitespace check below
            ' catches that.
            initialFolder = UserSettings.Get.Core.ConfigFilePaths.Items.Select(Function(strPath) strPath).FirstOrDefault()

            'If the config file path from UserSettings was empty, then revert to the default configurations folder.
            If String.IsNullOrWhiteSpace(initialFolder) Then
                ' The folder is only used as the dialog's start location, and its existence is not
                ' checked here.
                initialFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal),
                                                                             "Basler Electric\BESTCOMSPro\Configurations")
            End If
        End If

        Return initialFolder

    End Function

End Class
