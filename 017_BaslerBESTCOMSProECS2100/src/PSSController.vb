' Drives the settings screen for the block named by PSSBLOCKNAME. It chooses which configuration
' to show through the view's file/RAM/flash control and remembers that choice in the application's
' property bag. When the control does not allow editing, screen controls are disabled. Each rule
' pass saves the view state in BeginRunAllRules, and a registered screen rule sets the new state
' from the control. EndRunAllRules then enables or disables the controls to match. UpdateScreen
' runs the rules before refreshing the controls, so the state is settled before values are shown.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class PSSController
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseEZSettingsController

    ''' <summary>
    ''' Key in App.PropertyBag under which the selected configuration type is kept between
    ''' activations of this screen.
    ''' </summary>
    Private Const PropBagId As String = "PSSController"

    Private Const PSSBLOCKNAME As String = "PSSTYPE2"

    ''' <summary>
    ''' Snapshot taken at the start of each rule pass so ViewStateChanged can compare it with the
    ''' result.
    ''' </summary>
    Private _ViewScreenStateBeforeRules As EnumViewState = EnumViewState.Normal
    Private _ViewScreenState As EnumViewState = EnumViewState.Normal

    Private WithEvents _frfview As IFileRamFlashView
    Private WithEvents _pssview As IPSSView

    Protected Overrides Sub InitEZLibrary()

        ' The logic block must be created before base initialization, which works on DxBlock.
        DxBlock = New PSSLogicBlock(App, ConfigurationType)

        MyBase.InitEZLibrary()
    End Sub

    Protected Overrides Sub InitializeController(ByVal app As Basler.BESTCOMSPro.MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

        InitInterfaces()
    End Sub

    ''' <summary>
    ''' Only changes control enablement when the screen as a whole is enabled and writable;
    ''' otherwise the base state stands. Flash state disables the controls.
    ''' </summary>
    Protected Overrides Sub EndRunAllRules()

        MyBase.EndRunAllRules()

        If Me.IsScreenEnabled AndAlso Not Me.IsScreenReadOnly Then
            Select Case _ViewScreenState
                Case EnumViewState.Normal
                    SetControlsEnabledProperty(True)
                Case EnumViewState.Flash
                    SetControlsEnabledProperty(False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns list of controls excluded from this screen.
    ''' </summary>
    Private Function GetViewExcludedControls() As List(Of String)
        Dim names As New List(Of String)
        names.Add(_pssview.GetHeader.Name)
        names.Add(CType(_frfview.GetFileRamFlashUC, Control).Name)
        Return names
    End Function

    Protected Function ViewStateChanged() As Boolean
        Return (_ViewScreenStateBeforeRules <> _ViewScreenState)
    End Function

    Private Enum EnumViewState
        Normal
        Flash
    End Enum

    Protected Overrides Sub BeginRunAllRules()
        MyBase.BeginRunAllRules()

        _ViewScreenStateBeforeRules = _ViewScreenState
    End Sub

    Protected Overrides Sub InitScreenRules()

        MyBase.InitScreenRules()

        ' Rule - The rule checks for valid blocks
        _ezsettingsrules.AddRule_ViewBlocksExistInAnyConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInAnyConfiguration()

        ' The check function's result is passed as state to the process function, which turns it
        ' into the Normal or Flash view state.
        _rules.ScreenRules.AddRule("PSSCONTROLLER_R1", AddressOf CheckRule_AreControlsEditableBasedonFileRamFlash, AddressOf ProcessRule_SetViewStateBasedOnFileRamFlash, False, False, Nothing)
    End Sub

    Private Function CheckRule_AreControlsEditableBasedonFileRamFlash(ruleid As String) As Boolean
        ' Refreshes which of file, RAM and flash are available before reading editability.
        EnableFileRamFlash()

        Dim fileRamUC As FileRamFlashUC = GetFileRamFlashUC()
        ' Without the control the rule reports not editable, which puts the screen into Flash
        ' state.
        If fileRamUC Is Nothing Then
            Return False
        End If

        ' Select a settings configuration if not selected
        If Not fileRamUC.IsConfigSelected Then
            ' When nothing is selected, the first available configuration is chosen and saved
            ' under PropBagId. ConfigurationType is set at once, so the current screen shows it.
            fileRamUC.SelectFirstAvailableConfig()

            ' Update the file ram flash.
            Dim newConfig As ConfigType = ConfigType.NA
            GetConfigStateFromFileRAMFlashUC(newConfig)
            SetDomainProperty(PropBagId, newConfig)
            ' The screen shows the configuration selected now, not only from the next activation on.
            ConfigurationType = newConfig
        End If

        Return fileRamUC.AreControlsEditable
    End Function

    Private Function ProcessRule_SetViewStateBasedOnFileRamFlash(ruleid As String, state As Boolean) As Boolean
        If Not state Then
            _ViewScreenState = EnumViewState.Flash
        Else
            _ViewScreenState = EnumViewState.Normal
        End If
    End Function

    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        'enable auto refresh
        AutoRefreshEnabled = True
    End Sub

    ''' <summary>
    ''' Called from both InitializeController and ViewActivate. Each cast happens once, and
    ''' assigning the WithEvents fields connects the EvtHelp and ConfigChanged handlers.
    ''' </summary>
    Private Sub InitInterfaces()
        If _frfview Is Nothing Then
            _frfview = CType(View, IFileRamFlashView)
        End If

        If _pssview Is Nothing Then
            _pssview = CType(View, IPSSView)
        End If
    End Sub

    Private Sub PSSCtrlHelp() Handles _pssview.EvtHelp
        Dim helpview As New Basler.BESTCOMSPro.MainLibrary.BlockHelpView

        helpview.Show(View, App, PSSBLOCKNAME)
    End Sub

    Protected Overrides Sub ViewActivate()
        InitInterfaces()

        'FileRamFlash
        GetFileRamFlashUC.ClearValues()
        Dim configType As ConfigType = GetDefaultConfig()
        GetDomainProperty(PropBagId, configType)
        ConfigurationType = configType
        UpdateFileRAMFlashUCConfigType(ConfigurationType)

        MyBase.ViewActivate()
    End Sub

    Protected Overrides Sub UpdateScreen()
        MyBase.RunRules()

        EZLibararyUpdateAllControls()
    End Sub

    ''' <summary>
    ''' Handles file ram flash changed event
    ''' </summary>
    Private Sub FileRamFlashStateChanged(ByVal sender As Object, ByVal cfgType As ConfigType) Handles _frfview.ConfigChanged
        ' Events raised while the screen is not activated are ignored, so neither the stored
        ' configuration nor the screen changes.
        If MyBase.IsActivated Then
            ConfigurationType = cfgType
            SetDomainProperty(PropBagId, ConfigurationType)
            UpdateScreen()
        End If
    End Sub

    Private Sub EnableFileRamFlash()
        Dim canFile, canRam, canFlash As Boolean

        ' Combines the status for this view's block number into three flags.
        FileRamFlashStatus.ConsolidateResults(FileRamFlashStatus.GetStatus(App, New Integer() {GetViewBlockNum()}), canFile, canRam, canFlash)

        Dim ucFlash = GetFileRamFlashUC()
        If Not ucFlash Is Nothing Then
            ucFlash.UpdateAvailableState(canFile, canRam, canFlash)
        End If
    End Sub

    ''' <summary>
    ''' Gets inital default config type.
    ''' </summary>
    Private Function GetDefaultConfig() As ConfigType
        Dim configType As ConfigType = ConfigType.Settings

        ' Connected and the block exists in Settings gives Settings. Connected without the block
        ' gives Logic. Not connected always gives Logic.
        If App.IsConnected Then
            configType = ConfigType.Settings
            If Not LogBlockUtils.BlockExistsInConfiguration(PSSBLOCKNAME, ConfigType.Settings) Then
                Return ConfigType.Logic
            End If
        Else
            configType = ConfigType.Logic
        End If

        Return configType
    End Function

    ''' <summary>
    ''' Returns active FileRamFlashUC
    ''' </summary>
    Private Function GetFileRamFlashUC() As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
        Return _frfview.GetFileRamFlashUC
    End Function

    ''' <summary>
    ''' cfgType is an output. It stays unchanged when there is no control, and the result is False
    ''' both then and when the control reports NA.
    ''' </summary>
    Private Function GetConfigStateFromFileRAMFlashUC(ByRef cfgType As ConfigType) As Boolean
        Dim fileRamUC As FileRamFlashUC = GetFileRamFlashUC()
        If fileRamUC Is Nothing Then Return False

        cfgType = fileRamUC.ConfigurationType

        ' NA means no configuration is selected.
        Return (cfgType <> ConfigType.NA) ' make sure there is a valid config selected
    End Function

    Private Sub UpdateFileRAMFlashUCConfigType(cfg As ConfigType)
        Dim frUC As FileRamFlashUC = GetFileRamFlashUC()
        If Not frUC Is Nothing Then
            frUC.ConfigurationType = cfg
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the control has a valid configuration that differs from cfgTypeOrg.
    ''' </summary>
    Private Function SetDomainPropertyIfChanged(cfgTypeOrg As ConfigType) As Boolean
        Dim newConfig As ConfigType

        If GetConfigStateFromFileRAMFlashUC(newConfig) Then
            If cfgTypeOrg <> newConfig Then
                SetDomainProperty(PropBagId, ConfigurationType)
                Return True
            End If
        End If
        Return False
    End Function

    Protected Sub SetDomainProperty(ByVal Id As String, ByVal Cfg As ConfigType)
        ' Adds the key on first use and overwrites it afterwards, so each Id holds exactly one
        ' configuration.
        If App.PropertyBag.Keys.Contains(Id) Then
            App.PropertyBag(Id) = Cfg
        Else
            App.PropertyBag.Add(Id, Cfg)
        End If
    End Sub

    Protected Sub GetDomainProperty(ByVal Id As String, ByRef Cfg As ConfigType)
        ' A missing key leaves Cfg unchanged, so the caller's default (see ViewActivate) is kept.
        If App.PropertyBag.Keys.Contains(Id) Then
            Cfg = CType(App.PropertyBag(Id), ConfigType)
        End If
    End Sub

    Protected Function GetViewBlockNum() As Integer
        ' Looks up the block number by the view control's name.
        Return dataEx.DBData.DB.GetViewBlockNumber(CType(Me.View, System.Windows.Forms.Control).Name)
    End Function

End Class
