' Lets the user view and change the device's Ethernet connection settings for one configuration
' entry at a time. InitializeController keeps the application, device plugin and view, works out
' read-only mode from the security level, and hands all ConnectionSetup entries to the view.
' GetEthernetSettings picks one entry by description, and BindSettings reads that entry's
' configuration from the connection and shows it. BindSettings also remembers the entry in
' _currentEntry, so Refresh, the screen and security events, and UpdateConfiguration can re-read
' it later. UpdateConfiguration asks the user to confirm, pauses communications while it writes,
' and then offers to save the state permanently.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class EthernetSettingsController
  Inherits BaseDataController

#Region "      Class Attributes"
  Private _app As IApplication
  Private _plugin As IDeviceApp
  Private _view As EthernetSettingsView

  ''' <summary>
  ''' True when the security level is below 2; BindSettings combines it with the entry's IsFixed
  ''' flag.
  ''' </summary>
  Private _isReadOnly As Boolean = False
  ''' <summary>
  ''' Set by LoadConfigurationEntries once any ConnectionSetup entry exists, and never cleared
  ''' afterwards; the screen-availability rule reads it.
  ''' </summary>
  Private _entriesFound As Boolean = False
  ''' <summary>
  ''' The entry that Refresh re-reads. While it is Nothing, Refresh does nothing.
  ''' </summary>
  Private _currentEntry As ccTool.App.ConfigEntry = Nothing
#End Region

#Region " Constructors "
  Public Sub New()
    MyBase.New()
  End Sub
#End Region

#Region "  Event Handlers "
  Private Sub EthernetSettingsController_ScreenUpdated() Handles Me.ScreenUpdated
    If IsScreenEnabled Then
      Refresh()
    End If
  End Sub

  Private Sub EthernetSettingsController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles Me.SecurityLevelChanged
    ' The flag is recomputed before Refresh so the rebound configuration gets the new read-only
    ' state; for example, level 1 gives read-only and level 2 gives editable.
    _isReadOnly = _app.SecurityLevel < 2
    Refresh()
  End Sub
#End Region

#Region " Public Methods "
  ''' <summary>
  ''' Binds the first ConnectionSetup entry whose Description matches exactly. If no entry matches,
  ''' nothing is bound and the previous current entry stays.
  ''' </summary>
  Friend Sub GetEthernetSettings(ByVal configDescription As String)
    For Each item As ccTool.App.ConfigEntry In _plugin.ConfigurationList
      If (item.StructureType = ccTool.App.ConfigStructureType.ConnectionSetup) Then
        If (item.Description = configDescription) Then
          BindSettings(item)
          Exit For
        End If
      End If
    Next
  End Sub

  Friend Sub Refresh()
    BindSettings(_currentEntry)
  End Sub

  ''' <summary>
  ''' Writes only after the user answers Yes; on No, nothing is sent.
  ''' </summary>
  Friend Sub UpdateConfiguration(ByVal entry As ccTool.App.ConfigEntry, ByVal config As Communications.EthernetConfiguration)
    Dim message = String.Format(MLString.ml_string(255, "Changing the connection settings may disconnect you from the device.{0}Do you wish to continue?"), System.Environment.NewLine)
    Dim result = Utilities.CustomMessageBoxController.ShowMessage(_view, message, "", MLString.ml_string(256, "Change Configuration"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

    If (result = DialogResult.Yes) Then
      ' Communications are paused for the write, and the Finally block turns them back on in every
      ' case, including exceptions.
      _app.Connection.ToggleCommunications(False)

      Try
        ' Convert.ToByte throws OverflowException for command codes outside 0–255, and the Catch
        ' below reports that as a communication error.
        Dim written = _app.Connection.SetEthernetConfiguration(Convert.ToByte(entry.CommandCode), config)

        If written Then
          _app.Connection.ToggleCommunications(True)
          message = String.Format(MLString.ml_string(257, "Configuration information was successfully written to the controller's RAM.{0}Would you like to 'Save Current State' to permantly save your changes."), System.Environment.NewLine)
          result = Utilities.CustomMessageBoxController.ShowMessage(_view, message, "", MLString.ml_string(258, "Save State"), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

          ' A second Yes makes the change permanent; otherwise it stays only in the controller's
          ' RAM, as the message says.
          If (result = DialogResult.Yes) Then
            _plugin.SaveControllerState()
          End If

          ' Reading the settings back shows what the device now holds.
          Refresh()
        Else
          message = MLString.ml_string(259, "There was a communication error loading or saving the Configuration Information.")
          Utilities.CustomMessageBoxController.ShowMessage(_view, message, "", MLString.ml_string(256, "Change Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error)
          Utilities.EventUtils.AddEventToEventLog(message)
          Refresh()
        End If
      Catch ex As Exception
        ' Failures are logged here and reported to the user.
        Utilities.EventUtils.AddExceptionToEventLog(ex)
        message = MLString.ml_string(259, "There was a communication error loading or saving the Configuration Information.")
        Utilities.CustomMessageBoxController.ShowMessage(_view, message, "", MLString.ml_string(256, "Change Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        _app.Connection.ToggleCommunications(True)
      End Try
    End If
  End Sub
#End Region

#Region " Private Methods "
  Private Sub LoadConfigurationEntries()
    Dim entries As New List(Of ccTool.App.ConfigEntry)

    For Each item As ccTool.App.ConfigEntry In _plugin.ConfigurationList
      If (item.StructureType = ccTool.App.ConfigStructureType.ConnectionSetup) Then
        entries.Add(item)
        _entriesFound = True
      End If
    Next

    ' The view is given the list only when at least one ConnectionSetup entry exists.
    If _entriesFound Then
      _view.BindConfigurationEntries(entries)
    End If
  End Sub

  Private Sub BindSettings(ByVal entry As ccTool.App.ConfigEntry)
    ' An entry that is Nothing or has a CommandCode of zero or less is ignored, and the earlier
    ' current entry is kept.
    If entry IsNot Nothing AndAlso entry.CommandCode > 0 Then
      ' The entry is stored before the read, so a later Refresh retries it even if this read
      ' fails.
      _currentEntry = entry

      Dim config = _app.Connection.GetEthernetConfiguration(Convert.ToByte(entry.CommandCode))
      If (config IsNot Nothing) Then
        ' Either a fixed entry or a low security level makes the settings read-only.
        config.IsReadOnly = entry.IsFixed Or _isReadOnly
        _view.BindEthernetSettings(entry, config)
      Else
        Dim errorMessage = MLString.ml_string(259, "There was a communication error loading or saving the Configuration Information.")
        Utilities.CustomMessageBoxController.ShowMessage(View, errorMessage, "", MLString.ml_string(260, "Read Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Utilities.EventUtils.AddEventToEventLog(errorMessage)
      End If
    End If
  End Sub

  Private Function CheckRule_EthernetSettingIsScreenAvailable(ByVal ruleid As String) As Boolean
    ' Clearing the current entry while the screen is unavailable turns later Refresh calls into
    ' no-ops.
    If _plugin.IsBridgeConnect OrElse Not _entriesFound Then
      _currentEntry = Nothing
      Return False
    Else
      Return True
    End If
  End Function

  Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
    MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
    _app = app

    ' _plugin is only assigned when the application implements IDeviceApp.
    If (TypeOf app Is IDeviceApp) Then
      _plugin = TryCast(app, IDeviceApp)
    End If

    _view = TryCast(View, EthernetSettingsView)
    _isReadOnly = _app.SecurityLevel < 2

    ' Runs last because it needs both _plugin and _view.
    LoadConfigurationEntries()
  End Sub
#End Region

End Class
