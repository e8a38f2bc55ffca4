Imports System.Collections.Generic
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
''' <summary>
''' Settings screen for the PSS block. It keeps the selected configuration under PropBagId in the
''' application property bag, so the choice survives deactivation.
''' </summary>
Public Class PSSController
	Inherits MainLibrary.BaseEZSettingsController

#Region "Declarations"

	Private Const PropBagId As String = "PSSController"
	Private Const PSSBLOCKNAME As String = "PSSTYPE2"

	Private WithEvents _frfview As IFileRamFlashView
	Private WithEvents _pssview As IPSSView

	Private _ViewScreenStateBeforeRules As EnumViewState = EnumViewState.Normal
	Private _ViewScreenState As EnumViewState = EnumViewState.Normal

	''' <summary>
	''' Flash means the File/RAM/Flash control reports the settings as not editable.
	''' </summary>
	Private Enum EnumViewState
		Normal
		Flash
	End Enum

#End Region

#Region "Initialization"

	''' <summary>
	''' Creates instance of DxBlock
	''' </summary>
	Protected Overrides Sub InitEZLibrary()
		DxBlock = New PSSLogicBlock(App, ConfigurationType)
		MyBase.InitEZLibrary()
	End Sub

	Protected Overrides Sub InitializeController(app As MainLibrary.IApplication, viewname As String, viewnamesuffix As String, viewText As String)
		MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
		InitInterfaces()
		AutoRefreshEnabled = True
	End Sub

	Private Sub InitInterfaces()
		' Only casts once, so repeated calls from ViewActivate are harmless. CType throws if View
		' lacks the interface.
		If _frfview Is Nothing Then
			_frfview = CType(Me.View, IFileRamFlashView)
		End If
		If _pssview Is Nothing Then
			_pssview = CType(Me.View, IPSSView)
		End If
	End Sub

	''' <summary>
	''' Overriden to handle x minor update requirements.
	''' </summary>
	Protected Overrides Sub EndRunAllRules()
		MyBase.EndRunAllRules()
		' Disabled or read-only screens keep the base state. Otherwise Flash state disables the
		' controls.
		If IsScreenEnabled AndAlso Not IsScreenReadOnly Then
			Select Case _ViewScreenState
				Case EnumViewState.Normal
					SetControlsEnabledProperty(True)
				Case EnumViewState.Flash
					SetControlsEnabledProperty(False)
			End Select
			_pssview.UpdateView()
		End If
	End Sub

	Private Function GetViewExcludedControls() As List(Of String)
		Return New List(Of String) From {_pssview.GetHeader().Name, _frfview.GetFileRamFlashUC().Name}
	End Function

	''' <summary>
	''' Use this function to save the current state of things.
	''' </summary>
	Protected Overrides Sub BeginRunAllRules()
		MyBase.BeginRunAllRules()
		_ViewScreenStateBeforeRules = _ViewScreenState
	End Sub

	''' <summary>
	''' Initializes the rules for this form.
	''' </summary>
	Protected Overrides Sub InitScreenRules()

		MyBase.InitScreenRules()
		_ezsettingsrules.AddRule_AreViewBlockVersionsValidInAnyConfiguration()
		_ezsettingsrules.AddRule_ViewBlocksExistInAnyConfiguration()

		' The check result feeds the process step: True selects Normal, False selects Flash.
		_rules.ScreenRules.AddRule("PSSCONTROLLER_R1", AddressOf CheckRule_AreControlsEditableBasedonFileRamFlash, AddressOf ProcessRule_SetViewStateBasedOnFileRamFlash, False, False, Nothing)
	End Sub

	Private Function CheckRule_AreControlsEditableBasedonFileRamFlash(ByVal ruleid As String) As Boolean
		' Availability is refreshed before editability is read, so the answer reflects the current
		' connection.
		EnableFileRamFlash()
		Dim ufrf = GetFileRamFlashUC()
		If ufrf Is Nothing Then
			' Nothing converts to False, so a missing control is treated as not editable.
			Return Nothing
		End If

		If Not ufrf.IsConfigSelected() Then
			'force the FileRamFlash UC to select a config
			ufrf.SelectFirstAvailableConfig()
			' NA marks no configuration and stays NA if the control reports none.
			Dim cfgType As ConfigType = ConfigType.NA

			'get the value from the FileRamFlash UC and set it as the View
			'dash config for the domain object
			GetConfigStateFromFileRAMFlashUC(cfgType)
			SetDomainProperty(PropBagId, cfgType)
		End If

		Return ufrf.AreControlsEditable
	End Function

	''' <summary>
	''' Sets the state when all the rules that check for validity of plc are done.
	''' </summary>
	Private Function ProcessRule_SetViewStateBasedOnFileRamFlash(ByVal ruleid As String, state As Boolean) As Boolean
		If state = False Then
			_ViewScreenState = EnumViewState.Flash
		Else
			_ViewScreenState = EnumViewState.Normal
		End If
	End Function

	Private Sub PSSCtrlHelp() Handles _pssview.EvtHelp
		Dim blockHelp As New MainLibrary.BlockHelpView()
		blockHelp.Show(Me.View, Me.App, PSSBLOCKNAME)
	End Sub

#End Region

#Region "View Callbacks"

	''' <summary>
	''' Get data when the view is activated.
	''' </summary>
	Protected Overrides Sub ViewActivate()
		' ViewActivate can fire before initialization. The interfaces and view do not exist yet.
		If Not Me.IsControllerInitialized Then
			Return
		End If
		InitInterfaces()
		GetFileRamFlashUC.ClearValues()

		' Connected with the block in RAM gives RAM. Otherwise File. A value stored earlier in the
		' property bag overrides this default.
		Dim cfgType As ConfigType = GetDefaultConfig()

		'Check the property bag to see if an earlier screen is storing a 
		'config.  If so, then we'll copy it from there

		GetDomainProperty(PropBagId, cfgType)

		''Set both to the same thing
		ConfigurationType = CType(cfgType, ConfigType)

		' Keeps the control's selection in step with ConfigurationType.
		UpdateFileRAMFlashUCConfigType(ConfigurationType)

		MyBase.ViewActivate()
	End Sub

	''' <summary>
	''' Listen for changes in config, File/RAM, Flash, and update the screen controls.
	''' </summary>
	Private Sub FileRamFlashStateChanged(ByVal sender As Object, ByVal cfgType As Utilities.ConfigType) Handles _frfview.ConfigChanged
		' Changes received while not activated are neither persisted nor redrawn.
		If MyBase.IsActivated Then
			ConfigurationType = cfgType
			SetDomainProperty(PropBagId, ConfigurationType)
			UpdateScreen()
		End If
	End Sub

	Private Sub EnableFileRamFlash()
		Dim canFile = False, canRam = False, canFlash = False
		' Status is gathered only for this view's block.
		FileRamFlashStatus.ConsolidateResults(FileRamFlashStatus.GetStatus(Me.App, {Me.GetViewBlockNum}), canFile, canRam, canFlash)
		Dim ufrf = GetFileRamFlashUC()
		If ufrf IsNot Nothing Then
			ufrf.UpdateAvailableState(canFile, canRam, canFlash)
		End If
	End Sub

	Private Function GetDefaultConfig() As ConfigType
		Dim defaultCfg As ConfigType = ConfigType.RAM
		If Me.App.IsConnected Then
			defaultCfg = ConfigType.RAM
			If Not Me.LogBlockUtils.BlockExistsInConfiguration(PSSBLOCKNAME, ConfigType.RAM) Then
				Return ConfigType.File
			End If
		Else
			defaultCfg = ConfigType.File
		End If
		Return defaultCfg

	End Function

	Private Function GetFileRamFlashUC() As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
		Return _frfview.GetFileRamFlashUC
	End Function

	''' <summary>
	''' Returns False when the control is missing (cfgType unchanged) or reports -1.
	''' </summary>
	Private Function GetConfigStateFromFileRAMFlashUC(ByRef cfgType As ConfigType) As Boolean
		Dim ufrf = GetFileRamFlashUC()
		If ufrf Is Nothing Then
			Return False
		End If

		cfgType = ufrf.ConfigurationType
		Return cfgType <> ConfigType.NA
	End Function

	Private Sub UpdateFileRAMFlashUCConfigType(ByVal cfg As ConfigType)
		Dim ufrf As FileRamFlashUC = GetFileRamFlashUC()
		If ufrf IsNot Nothing Then
			ufrf.ConfigurationType = cfg
		End If
	End Sub

	Private Function SetDomainPropertyIfChanged(ByVal cfgTypeOrg As ConfigType) As Boolean
		Dim _cfgType As ConfigType
		If GetConfigStateFromFileRAMFlashUC(_cfgType) AndAlso _
		cfgTypeOrg <> _cfgType Then
			SetDomainProperty(PropBagId, ConfigurationType)
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' Overwrites an existing entry, adds one otherwise.
	''' </summary>
	Protected Sub SetDomainProperty(ByVal Id As String, ByVal Cfg As ConfigType)
		If App.PropertyBag.Keys.Contains(Id) Then
			App.PropertyBag(Id) = Cfg
		Else
			App.PropertyBag.Add(Id, Cfg)
		End If
	End Sub

	''' <summary>
	''' Leaves Cfg unchanged when the key is absent, so the caller's value acts as the default.
	''' </summary>
	Protected Sub GetDomainProperty(ByVal Id As String, ByRef Cfg As ConfigType)
		If App.PropertyBag.Keys.Contains(Id) Then
			Cfg = CType(App.PropertyBag(Id), ConfigType)
		End If
	End Sub


	Protected Function GetViewBlockNum() As Integer
		Return dataEx.DBData.DB.GetViewBlockNumber(View.Name)
	End Function

#End Region

End Class
