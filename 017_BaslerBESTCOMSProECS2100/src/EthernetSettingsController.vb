' Drives the ECS 2100 Ethernet settings view. At initialization it finds the Ethernet entry in the
' plugin's configuration list. Each refresh reads the settings from the connection using that
' entry's command code and binds them to the view, read-only when the entry is fixed or the
' security level is below 2. UpdateConfiguration asks for confirmation, turns communications off,
' writes the settings, turns communications back on, offers to save the controller state and then
' refreshes. Security changes and screen updates also trigger a refresh.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Application flow control for the ethernet settings view in ECS 2100
''' </summary>
Friend Class EthernetSettingsController : Inherits BaseDataController

    Private _app As IApplication
    ''' <summary>
    ''' Set only when the application also implements IDeviceApp; GetConfigurationEntry and the
    ''' availability rule read it.
    ''' </summary>
    Private _plugin As IDeviceApp

    Dim _view As EthernetSettingsView
    ''' <summary>
    ''' Stays Nothing if no Ethernet entry exists; then GetEthernetInfo does nothing and the screen
    ''' is reported unavailable.
    ''' </summary>
    Private _ethernetConfigEntry As ccTool.App.ConfigEntry = Nothing
    ''' <summary>
    ''' True when the security level is below 2; it is recomputed whenever the security level
    ''' changes.
    ''' </summary>
    Private _isReadOnly As Boolean = False

    ''' <summary>
    ''' Initializes a new instance of the <see cref="EthernetSettingsController" /> class.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Initializes the controller.
    ''' </summary>
    ''' <param name="app">The parent application.</param>
    ''' <param name="viewname">The view name.</param>
    ''' <param name="viewnamesuffix">Suffix for view name.</param>
    ''' <param name="viewText">Text description for view.</param>
    Protected Overrides Sub InitializeController(app As IApplication,
                                            viewname As String,
                                            viewnamesuffix As String,
                                            viewText As String)

        _app = app
        If TypeOf app Is IDeviceApp Then
            _plugin = TryCast(app, IDeviceApp)
        End If

        ' Nothing if the base view is not an EthernetSettingsView.
        _view = TryCast(MyBase.View, EthernetSettingsView)
        ' For example, security level 1 makes the settings read-only, while level 2 or higher lets
        ' them be edited.
        _isReadOnly = _app.SecurityLevel < 2

        ' Must run after _plugin is set, because it walks _plugin.ConfigurationList; it also runs
        ' before base initialization so the entry is known from then on.
        GetConfigurationEntry()
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
    End Sub

    Private Sub EthernetSettingsController_ControlsUpdated() Handles MyBase.ScreenUpdated
        ' Re-reads the settings only while the screen is enabled.
        If MyBase.IsScreenEnabled Then
            Refresh()
        End If
    End Sub


    Private Sub GetConfigurationEntry()
        ' The first entry of type EthernetConfig is used, and the search stops there.
        For Each entry As ccTool.App.ConfigEntry In _plugin.ConfigurationList
            If entry.StructureType = ccTool.App.ConfigStructureType.EthernetConfig Then
                _ethernetConfigEntry = entry
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gets the ethernet configuration information and binds it to the view.
    ''' </summary>
    Private Sub GetEthernetInfo()
        If _ethernetConfigEntry Is Nothing Then
            Exit Sub
        End If

        With _ethernetConfigEntry
            ' Reads the current settings from the device, using the entry's command code converted
            ' to Byte.
            Dim configs As EthernetConfiguration = (_app.Connection.GetEthernetConfiguration(CType(.CommandCode, Byte)))
            If configs IsNot Nothing Then
                ' Both flags are evaluated, and either one alone makes the settings read-only.
                configs.IsReadOnly = .IsFixed Or _isReadOnly
                _view.BindEthernetSettings(.Description, configs)
            Else
                ' When the read returns Nothing, the error is shown in a message box and also
                ' added to the application's event queue.
                Dim msg As String = ml_string(1, "There was a communication error loading or saving the Configuration Information.")
                MessageBox.Show(msg, ml_string(2, "Read Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                _app.AddEventToEventQueue(msg)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Handles the SecurityLevelChanged event.
    ''' </summary>
    Private Sub EthernetSettingsController_SecurityLevelChanged(newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
        _isReadOnly = _app.SecurityLevel < 2
        Refresh()

    End Sub

    Private Function CheckRule_EthernetSettingsIsScreenAvailable(ByVal ruleid As String) As Boolean
        ' The screen is unavailable over a bridge connection or when no Ethernet entry was found.
        If _plugin.IsBridgeConnect() OrElse _ethernetConfigEntry Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Binds the data to the view for a refresh
    ''' </summary>
    Friend Sub Refresh()
        GetEthernetInfo()
    End Sub

    Friend Sub UpdateConfiguration(config As EthernetConfiguration)

        ' Nothing is written unless the user answers Yes to the disconnect warning.
        If MessageBox.Show(String.Format(ml_string(3, "Changing the connection settings may disconnect you from the device.{0}Do you wish to continue?"), Environment.NewLine), ml_string(4, "Change Configuration"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Yes Then
            ' Communications are paused while the new settings are written.
            _app.Connection.ToggleCommunications(False)

            Try
                Dim written = _app.Connection.SetEthernetConfiguration(CType(_ethernetConfigEntry.CommandCode, Byte), config)

                If written Then
                    ' Communications are turned back on before the save prompt, so
                    ' SaveControllerState runs with them enabled.
                    _app.Connection.ToggleCommunications(True)

                    If MessageBox.Show(String.Format(ml_string(5, "Configuration information was successfully written to the controller's RAM.{0}Would you like to 'Save Current State' to permantly save your changes."), Environment.NewLine), ml_string(6, "Save State"), MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                        ' A successful write only reaches the controller's RAM; keeping it
                        ' permanently needs this save.
                        _plugin.SaveControllerState()
                    End If

                    Refresh()
                Else
                    _app.Connection.ToggleCommunications(True)
                    Dim msg As String = ml_string(1, "There was a communication error loading or saving the Configuration Information.")
                    MessageBox.Show(msg, ml_string(4, "Change Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _app.AddEventToEventQueue(msg)
                    Refresh()
                End If

            Catch ex As Exception
                ' An exception is logged rather than passed on to the caller.
                EventUtils.AddExceptionToEventLog(ex, True)
            Finally
                ' Runs on every path, including after an exception, so communications are resumed
                ' after any write attempt.
                _app.Connection.ToggleCommunications(True)
            End Try
        End If
    End Sub

End Class
