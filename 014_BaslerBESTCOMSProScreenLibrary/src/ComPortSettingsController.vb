' Fills the communication-port settings screen from the device app's configuration list.
' Initialization collects the port-type entries into the view's selection list. A chosen
' description is then looked up, and its live port configuration is read from the connection and
' bound to the view. Edits are written back with communications suspended around the write. A
' read-only flag derived from the security level is recomputed when that level changes, and the
' last bound entry is rebound so the view shows the new access.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' This class controls the population of data on the Comm Config screen.
''' </summary>
Public Class ComPortSettingsController
	Inherits BaseDataController


#Region " Definitions "
	Private _app As IApplication
	Private _plugin As IDeviceApp
	Private _view As ComPortSettingsView
	''' <summary>
	''' Set once any port-type entry exists; the availability rule depends on it.
	''' </summary>
	Private _entriesFound As Boolean = False
	Private _isReadOnly As Boolean = False
	''' <summary>
	''' Last entry that passed the command-code check in BindSettings, kept so a security change can
	''' rebind the same entry; stays Nothing until then.
	''' </summary>
	Private _currentEntry As ConfigEntry = Nothing
#End Region

#Region " Constructor / Initialization "

	Sub New()
		MyBase.New()
	End Sub

	Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, viewnamesuffix As String, ByVal viewText As String)
		_app = app
		If TypeOf app Is IDeviceApp Then
			_plugin = TryCast(app, IDeviceApp)
		End If
		_view = TryCast(View, ComPortSettingsView)
		' Security levels below 2 make the screen read-only; for example, level 1 gives True and
		' level 2 gives False.
		_isReadOnly = _app.SecurityLevel < 2

		' Runs before the base initialization, so it relies on the plugin and view fields set just
		' above.
		LoadConfigurationEntries()

		MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
	End Sub

	Private Function CheckRule_ComPortIsScreenAvailable(ByVal ruleid As String) As Boolean
	Dim Results As Boolean

		' The screen is available only when the plugin is not bridge-connected and at least one
		' port entry was found.
		If _plugin.IsBridgeConnect = False Then
			If _entriesFound Then
				Results = True
			Else
				Results = False
			End If
		Else
			Results = False
		End If

		Return Results

	End Function
#End Region

#Region "Public Methods"
	Public Sub GetComPortSettings(configDescription As String)
		' Binds only the first entry matching both port type and description; with no match the
		' screen is left unchanged.
		For Each entry As ConfigEntry In From e In _plugin.ConfigurationList Where e.StructureType = ConfigStructureType.ComPort AndAlso e.Description = configDescription
			BindSettings(entry)
			Exit Sub
		Next
	End Sub

	''' <summary>
	''' Update the controller configuration with changes from the screen.
	''' </summary>
	Public Sub UpdateConfiguration(entry As ConfigEntry, config As ComPortConfiguration)
		'workflow:
		'Close comm ports
		'save using utility
		'open ports
		'reload with actual values
		'write to screen

		If MessageBox.Show(String.Format(ml_string(175, "Changing the connection settings may disconnect you from the device.{0}Do you wish to continue?"), Environment.NewLine), ml_string(176, "Change Configuration"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
			' Communications are stopped before the write, and the Finally block turns them back
			' on whether the write fails, throws or succeeds.
			_app.Connection.ToggleCommunications(False)

			Try
				If _app.Connection.SetComPortConfiguration(Convert.ToByte(entry.CommandCode), config) Then
					_app.Connection.ToggleCommunications(True)
					_app.Connection.ToggleCommunications(True)

					If MessageBox.Show(String.Format(ml_string(177, "Configuration information was successfully written to the controller's RAM.{0}Would you like to 'Save Current State' to permantly save your changes."), Environment.NewLine), ml_string(178, "Save State"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
						_plugin.SaveControllerState()
					End If

					' Rebinding reads the values back from the device, so the screen shows what
					' the controller accepted rather than what was entered.
					BindSettings(entry)
				End If
			Catch ex As Exception
				Log.Error(ex)
			Finally
				_app.Connection.ToggleCommunications(True)
			End Try
		End If

	End Sub
#End Region

#Region " Private Methods "

	''' <summary>
	''' Bind the ConfigurationEntrry to the screen.
	''' </summary>
	''' <param name="entry">A ConfigurationEntry containing values to be populated on the screen.</param>
	Private Sub BindSettings(entry As ConfigEntry)
		If IsNothing(entry) = False Then
			' Entries with a command code of zero or less are ignored and do not become the
			' current entry.
			If entry.CommandCode > 0 Then
				_currentEntry = entry
				Dim config As ComPortConfiguration = _app.Connection.GetComPortConfiguration(Convert.ToByte(entry.CommandCode))

				If IsNothing(config) = False Then
					' An entry marked fixed stays read-only even at a high security level.
					config.IsReadOnly = entry.IsFixed Or _isReadOnly
					_view.BindComPortSettings(entry, config)
				Else
					Dim msg As String = ml_string(179, "There was a communication error loading or saving the Configuration Information.")
					MessageBox.Show(msg, ml_string(180, "Read Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error)
					' A failed read is both shown to the user and queued as an event.
					_app.AddEventToEventQueue(msg) ' Log the event
				End If
			End If
		End If
	End Sub

	Private Sub LoadConfigurationEntries()
		Dim entries As New List(Of ConfigEntry)
		For Each entry As ConfigEntry In From e In _plugin.ConfigurationList Where e.StructureType = ConfigStructureType.ComPort
			entries.Add(entry)
			_entriesFound = True
		Next

		If _entriesFound Then
			_view.BindConfigurationEntries(entries)
		End If
	End Sub
#End Region

	Private Sub ComPortSettingsController_SecurityLevelChanged(newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
		_isReadOnly = _app.SecurityLevel < 2
		' If no entry has been bound yet, this passes Nothing and nothing is rebound.
		BindSettings(_currentEntry)
	End Sub
End Class
