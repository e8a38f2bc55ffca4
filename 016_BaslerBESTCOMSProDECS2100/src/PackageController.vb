''' <summary>
''' Package controller for controlling firmware/config/language package operations.
''' </summary>
''' <remarks>
''' This controller executes common firmware/config/language package operations.
''' </remarks>
Friend NotInheritable Class PackageController
    Inherits MainLibrary.BasePackageController

    ''' <summary>
    ''' The application this controller acts on. It is used for version and security checks, device
    ''' state changes and the connection handling after an upload.
    ''' </summary>
    Private ReadOnly _app As MainLibrary.IApplication
    Private ReadOnly _initialFolder As String = String.Empty

    ''' <summary>
    ''' Receive timeout taken from the connection in InitUpload and written back to the
    ''' packet-timeout setting after a successful upload. The 5 seconds here applies only if
    ''' FinalizeUpload runs before InitUpload has set it.
    ''' </summary>
    Private _receiveTimeout As TimeSpan = TimeSpan.FromSeconds(5)

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DECS-2100.PackageController")

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="app">The supporting application</param>
    ''' <param name="mode"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal app As MainLibrary.IApplication, Optional ByVal mode As MainLibrary.BasePackageController.PackageModes = MainLibrary.BasePackageController.PackageModes.Default)
        MyBase.New(New FirmwareManagerEventArgs(app), mode)

        ' Packet size comes from the shared MaxDataSize setting, which defaults to "240".
        ' Convert.ToInt32 throws if the stored value is not numeric.
        FMArgs.PacketSize = Convert.ToInt32(DataLibrary.AppDatabase.ReadSettingShared(DataLibrary.AppSettingsEnum.MaxDataSize, "240"))

        _app = app

        ' The setting holds the path of the last used package file. "*EMPTY*" is returned when
        ' nothing is stored, and any value containing it leaves _initialFolder empty.
        Dim initialFolder As String = DataLibrary.AppDatabase.ReadSettingShared(DataLibrary.AppSettingsEnum.RecentFirmwarePackage, "*EMPTY*")
        If Not String.IsNullOrEmpty(initialFolder) AndAlso Not initialFolder.Contains("*EMPTY*") Then
            ' FileInfo makes a relative saved path absolute against the current directory; its
            ' Directory is the folder that holds the saved package file.
            Dim dirInfo = New System.IO.FileInfo(initialFolder).Directory
            _initialFolder = dirInfo.FullName
        End If
    End Sub

    ''' <summary>
    ''' An explicit initialDirectory wins. An empty one falls back to the folder of the last used
    ''' package, and if both are empty the base receives an empty string.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal appName As String, Optional ByVal viewTitle As String = "*EMPTY*", Optional ByVal initialDirectory As String = "")
        Dim initialFolder As String = initialDirectory
        If String.IsNullOrEmpty(initialFolder) Then
            initialFolder = _initialFolder
        End If

        MyBase.Initialize(appName, viewTitle, initialFolder)
    End Sub

    Protected Overrides Function FinalizeUpload(ByVal status As Utilities.IStatusView.StatusMessages) As Boolean
        Using log.VerboseCall()

            Dim result As Boolean = False

            ' When the base finalize fails, nothing else is done and False is returned.
            If MyBase.FinalizeUpload(status) Then
                If status = Utilities.IStatusView.StatusMessages.Success Then
                    log.Verbose("Resetting the Device Connection")
                    MyBase.AddStatusMessage(MLString.ml_string(7572, "Resetting the Device Connection"))

                    ' Writes the connection's receive timeout, captured in InitUpload, back to the
                    ' packet-timeout setting, which InitUpload may have raised to 10 seconds. This
                    ' happens before the connection is reset.
                    DataLibrary.AppDatabase.UpdateOrInsertAppSettingShared(DataLibrary.AppSettingsEnum.PackageTransferPacketTimeout, _receiveTimeout.TotalSeconds.ToString())
                    _app.ProcessShellCommand(MainLibrary.ShellCommands.Command.ResetDeviceConnection, Nothing)

                    result = True
                ElseIf status = Utilities.IStatusView.StatusMessages.Cancelled Then
                    ' A cancelled upload keeps the connection and resumes the real-time tasks
                    ' paused for the transfer.
                    _app.ResumeRealTimeTasks()

                    result = True
                Else
                    ' Any other status disconnects from the device and returns False.
                    _app.Disconnect()
                End If
            End If

            Return result
        End Using
    End Function

    Protected Overrides Function InitUpload(ByVal packages As System.Collections.Generic.List(Of MainLibrary.BasePackageController.PackageFile)) As Boolean
        If MyBase.InitUpload(packages) Then
            Dim programDowngrading As Boolean = False
            For Each package In packages
                ' A package counts as a downgrade when its ProgramCC is lower than the device's
                ' CommCC, and one such package marks the whole set. For example, with a device
                ' value of 12, packages at 12 and 11 count as downgrading.
                If _app.ProductInfo.CommCC > package.Version.ProgramCC Then
                    programDowngrading = True
                    Exit For
                End If
            Next

            If programDowngrading Then
                ' Below security level 5 a downgrade is refused outright. At level 5 or above, the
                ' user must answer Yes to continue.
                If _app.SecurityLevel < 5 Then
                    Dim message As String = MLString.ml_string(8980, "The selected package file cannot be loaded into this device.")
                    Utilities.CustomMessageBoxController.ShowMessage(View, message, "", MLString.ml_string(8981, "Incompatible Firmware Package"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)

                    Return False
                Else
                    Dim message As String = MLString.ml_string(8982, "Caution, downgrading firmware can result in leaving the unit in an inoperable state, do you wish to continue?")
                    Dim answer As DialogResult = Utilities.CustomMessageBoxController.ShowMessage(View, message, "", MLString.ml_string(8981, "Incompatible Firmware Package"), MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, False, True)
                    If answer <> DialogResult.Yes Then
                        Return False
                    End If
                End If
            End If

            _receiveTimeout = _app.ConnectionParms.ReceiveTimeout
            ' Raises the shared packet-timeout setting to a 10 second minimum for the transfer.
            ' For example, a 5 s receive timeout stores "10", while 15 s leaves the setting
            ' unchanged.
            If _receiveTimeout.TotalSeconds < 10 Then
                DataLibrary.AppDatabase.UpdateOrInsertAppSettingShared(DataLibrary.AppSettingsEnum.PackageTransferPacketTimeout, "10")
            End If

            ' Shutdown, UserResolve and UserMode must first be moved to SystemResolve. If the
            ' device then reports any other state, the user is told and the method falls through
            ' to return False. Devices in any other state go ahead unchanged.
            Select Case _app.DeviceState.State
                Case ccTool.DeviceState.Shutdown, ccTool.DeviceState.UserResolve, ccTool.DeviceState.UserMode
                    Dim state = _app.SetControllerState(ccTool.DeviceState.SystemResolve)
                    If state = ccTool.DeviceState.SystemResolve Then
                        Return True
                    Else
                        Dim message As String = MLString.ml_string(8924, "The device must be in Resolved state, however an error occurred and the device did not respond to the state change request. The firmware upload process has been cancelled.")
                        Utilities.CustomMessageBoxController.ShowMessage(View, message, "", MLString.ml_string(8925, "Firmware Upload Failed"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)

                        MyBase.AddStatusMessage(MLString.ml_string(8926, "The device did not respond to the state change request."))
                    End If
                Case Else
                    Return True
            End Select
        End If

        Return False
    End Function

    Protected Overrides Sub UpdatePackageMRUList(fileName As String)
        ' Stores the full file name. The constructor later reduces it to its folder to use as the
        ' starting directory.
        DataLibrary.AppDatabase.UpdateOrInsertAppSettingShared(DataLibrary.AppSettingsEnum.RecentFirmwarePackage, fileName)
    End Sub

End Class
