Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' A base class for screens with a single FileRamFlash settings designation
''' </summary>
Public MustInherit Class BaseFileRamFlashSettingsController
    Inherits BaseEZSettingsController

    ''' <summary>
    ''' Nothing when the view does not implement IFileRamFlashView. GetFileRamFlashUC reads this
    ''' field without a check, so derived views are expected to implement that interface.
    ''' </summary>
    Private _frfview As IFileRamFlashView

    ''' <summary>
    ''' when implemented in a derived class, this will assign the property bag item ID for the FileRAMFlash configuration type
    '''  Reset to -1 to have the default type to be calculated
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride ReadOnly Property PropertyBagID As String

    ''' <summary>
    ''' Initializes a new instance of the <see cref="BaseFileRamFlashSettingsController"/> class.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Initializes the controller.
    ''' </summary>
    ''' <param name="app">The application object instance</param>
    ''' <param name="viewName">The name of the view</param>
    ''' <param name="viewNameSuffix">The appended view name from the options dialog.  An empty string means no appended string</param>
    ''' <param name="viewText">The name of the view that is displayed to the user in the treeview control</param>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeController(ByVal app As MainLibrary.IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
        ' The base must run first so that MyBase.View exists before it is cast and subscribed
        ' to.
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)

        'events
        _frfview = TryCast(MyBase.View, IFileRamFlashView)

        If _frfview IsNot Nothing Then
            AddHandler _frfview.ConfigChanged, AddressOf FileRamFlashStateChanged
        End If

    End Sub

    ''' <summary>
    ''' Called after initialization has completed.  The control is shown to the user after the running of this method and the execution of the <seealso cref="RunAllRules" />
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()

        GetFileRamFlashUC().ClearValues()

        ' -1 is the "no configuration" sentinel used throughout this class. GetDomainProperty
        ' also writes -1 when the key is absent.
        Dim _cfgstateBeforeUpdate As ConfigType = ConfigType.NA
        GetDomainProperty(Me.PropertyBagID, _cfgstateBeforeUpdate)
        ' GetDefaultConfig can itself return -1, so the screen may start with no configuration
        ' selected.
        If _cfgstateBeforeUpdate = ConfigType.NA Then
            _cfgstateBeforeUpdate = GetDefaultConfig() ' other wise, find a default config that applies to all of the blocks
        End If

        ' The controller is set before the user control so that both hold the same value when
        ' the base update runs.
        Me.ConfigurationType = _cfgstateBeforeUpdate

        Me.UpdateFileRAMFlashUCConfigType(Me.ConfigurationType)

    End Sub

    ''' <summary>
    ''' Called by the base when this view becomes the active view.  Derived classes must implement this function
    ''' to handle the onActivate for the derived class
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ViewActivate()
        'Only update once the controller has been initialized
        If MyBase.IsControllerInitialized Then

            ' This repeats the OnEndInitialization sequence because another screen with the
            ' same PropertyBagID may have changed the stored value while this one was
            ' inactive.
            GetFileRamFlashUC().ClearValues()

            Dim _cfgstateBeforeUpdate As ConfigType = ConfigType.NA
            GetDomainProperty(Me.PropertyBagID, _cfgstateBeforeUpdate)
            If _cfgstateBeforeUpdate = ConfigType.NA Then
                _cfgstateBeforeUpdate = GetDefaultConfig() ' other wise, find a default config that applies to all of the blocks
            End If

            Me.ConfigurationType = _cfgstateBeforeUpdate

            Me.UpdateFileRAMFlashUCConfigType(Me.ConfigurationType)


            ' The base activation runs only after the configuration is restored. Before
            ' initialization, neither this nor the base activation runs.
            MyBase.ViewActivate()
        End If
    End Sub


    ''' <summary>
    ''' allows the ecm to track the current configuration type.  using the property bag
    ''' </summary>
    ''' <param name="cfgType"></param>
    ''' <remarks></remarks>
    Private Sub FileRamFlashStateChanged(ByVal sender As Object, ByVal cfgType As ConfigType)
        ' Changes are ignored unless this screen is active, so an inactive screen never
        ' overwrites the shared property bag entry.
        If MyBase.IsActivated Then
            Me.ConfigurationType = cfgType
            ' The value is stored before UpdateScreen, which may replace it with a default and
            ' store that instead.
            Me.SetDomainProperty(Me.PropertyBagID, Me.ConfigurationType)

            Me.UpdateScreen()
        End If
    End Sub

    ''' <summary>
    ''' Sets THIS controller's config state in the property bag for other controllers to use.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub EnableFileRamFlash()

        Dim _canFile As Boolean
        Dim _canRam As Boolean
        Dim _canFlash As Boolean

        Dim _FRFUC As FileRamFlashUC = GetFileRamFlashUC()

        'if FRF not loaded yet we can't do this.
        If _FRFUC IsNot Nothing Then

            ' Availability is combined over every unique block of this view, not just one
            ' block.
            FileRamFlashStatus.ConsolidateResults(FileRamFlashStatus.GetStatus(MyBase.App, MyBase.App.GetDatabase.DB.GetViewUniqueBlockNumList(MyBase.View.Name, False).ToArray), _canFile, _canRam, _canFlash)
            _FRFUC.UpdateAvailableState(_canFile, _canRam, _canFlash)

        End If
    End Sub


    ''' <summary>
    ''' Gets a default configuration state by checking the relevent configurations
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDefaultConfig() As ConfigType
        ' When connected, the priority is SETTINGS, then LOGIC, then FLASH. The loop stops at
        ' the first block found in SETTINGS. For example, blocks [LOGIC-only, SETTINGS] give
        ' SETTINGS. Blocks in no configuration give -1.
        Dim _configState As ConfigType = ConfigType.NA

        If MyBase.App.IsConnected Then
            Dim _settingBlocks As Integer = 0
            Dim _loggingBlocks As Integer = 0
            Dim _clpTransientBlocks As Integer = 0

            For Each blknum As Integer In MyBase.App.GetDatabase.DB.GetViewUniqueBlockNumList(MyBase.View.Name, False)
                ' ElseIf counts each block once under its highest-priority configuration. A
                ' block in both LOGIC and FLASH counts only as LOGIC.
                If MyBase.LogBlockUtils.BlockExistsInConfiguration(blknum, ConfigType.RamCfg) = True Then
                    _settingBlocks += 1
                    Exit For
                ElseIf MyBase.LogBlockUtils.BlockExistsInConfiguration(blknum, ConfigType.FileCfg) = True Then
                    _loggingBlocks += 1
                ElseIf MyBase.LogBlockUtils.BlockExistsInConfiguration(blknum, ConfigType.FLASH) = True Then
                    _clpTransientBlocks += 1
                End If

            Next

            If _settingBlocks > 0 Then Return ConfigType.RamCfg
            If _loggingBlocks > 0 Then Return ConfigType.FileCfg
            If _clpTransientBlocks > 0 Then Return ConfigType.FLASH
            Return _configState

        Else
            ' When disconnected, only LOGIC is considered. This is the configuration
            ' UpdateScreen pairs with the File option. Otherwise -1 is returned.
            For Each blknum As Integer In MyBase.App.GetDatabase.DB.GetViewUniqueBlockNumList(MyBase.View.Name, False)
                If MyBase.LogBlockUtils.BlockExistsInConfiguration(blknum, ConfigType.FileCfg) = True Then
                    Return ConfigType.FileCfg
                End If
            Next

        End If

        Return _configState

    End Function
    ''' <summary>
    ''' Gets the UC control currently in the view
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFileRamFlashUC() As FileRamFlashUC
        Return _frfview.GetFileRamFlashUC
    End Function

    ''' <summary>
    ''' Gets the config state from the user control.
    ''' </summary>
    ''' <param name="cfgType">the found config state.</param>
    ''' <returns>true if the value was found.  false if not</returns>
    ''' <remarks></remarks>
    Private Function GetConfigStateFromFileRAMFlashUC(ByRef cfgType As ConfigType) As Boolean

        Dim _framUC As FileRamFlashUC = Me.GetFileRamFlashUC

        If _framUC Is Nothing Then Return False

        cfgType = _framUC.ConfigurationType  'get this to be the currently selected configuration type

        ' A selection of -1 counts as not found, even though the control exists.
        Return (cfgType <> ConfigType.NA)

    End Function

    ''' <summary>
    ''' updates the configtype tag on the FileRAMFlashUC.  Used so that the ConfigurationType is present between FileRAMflash and Views when the configuration
    ''' actually changes
    ''' </summary>
    ''' <param name="cfg"></param>
    ''' <remarks></remarks>
    Private Sub UpdateFileRAMFlashUCConfigType(ByVal cfg As ConfigType)

        Dim _FRF As FileRamFlashUC = Me.GetFileRamFlashUC

        If _FRF IsNot Nothing Then
            _FRF.ConfigurationType = cfg
        End If

    End Sub

    ''' <summary>
    ''' if the original config state has changed, set the state, otherwise return false
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDomainPropertyIfChanged(cfgTypeOrg As ConfigType) As Boolean
        Dim _cfgTypeNew As ConfigType

        If Me.GetConfigStateFromFileRAMFlashUC(_cfgTypeNew) Then 'if cfg is found
            If cfgTypeOrg <> _cfgTypeNew Then 'and if cfg is different from the original state
                Me.SetDomainProperty(Me.PropertyBagID, Me.ConfigurationType) 'set it.
                Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Sets the Domain property from a collection string
    ''' </summary>
    ''' <param name="Id">the string id of the value to set</param>
    ''' <param name="Cfg">the value to set the config state to</param>
    ''' <remarks></remarks>
    Protected Sub SetDomainProperty(ByVal Id As String, ByVal Cfg As ConfigType)

        ' The key is checked first so the same ID can be saved repeatedly. The value is stored
        ' as ConfigType and cast back by GetDomainProperty.
        If MyBase.App.PropertyBag.Keys.Contains(Id) Then
            MyBase.App.PropertyBag(Id) = Cfg
        Else
            MyBase.App.PropertyBag.Add(Id, Cfg)
        End If

    End Sub

    ''' <summary>
    ''' Gets the Domain property from a collection string
    ''' </summary>
    ''' <param name="Id">the string id of the value to get</param>
    ''' <param name="Cfg">receives the config state</param>
    ''' <remarks></remarks>
    Protected Sub GetDomainProperty(ByVal Id As String, ByRef Cfg As ConfigType)

        ' A missing key yields -1, which callers test for in order to fall back to
        ' GetDefaultConfig.
        If MyBase.App.PropertyBag.Keys.Contains(Id) Then
            Cfg = CType(MyBase.App.PropertyBag(Id), ConfigType)
        Else
            Cfg = ConfigType.NA
        End If

    End Sub


    ''' <summary>
    ''' returns the blocknumber from the view
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetViewBlockNum() As Integer
        ' dataEx must be an EZDataExchangeBase, or CType throws.
        Return CType(Me.dataEx, EZDataExchangeBase).DBData.DB.GetViewBlockNumber(View.Name)
    End Function


    Protected Overrides Sub EndRunAllRules()
        ' The base runs first so that the FLASH rule below overrides its enabled state. A
        ' disabled or read-only screen is left as the base set it.
        MyBase.EndRunAllRules()

        ' Disable the screen based on the FileRamFlash module selection when
        ' the screen is enabled
        If Me.IsScreenEnabled AndAlso Not Me.IsScreenReadOnly Then

            Select Case Me.ConfigurationType
                Case ConfigType.FLASH
                    ' Disable view controls.
                    SetControlsEnabledProperty(False)
                Case Else
                    ' Otherwise, enable the view controls.
                    SetControlsEnabledProperty(True)
            End Select
        End If
    End Sub


    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()
        _ezsettingsrules.AddRule_ViewBlocksExistInAnyConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInAnyConfiguration()
    End Sub


    Protected Overrides Sub UpdateScreen()

        Dim _FileRamFlashUC As FileRamFlashUC = Me.GetFileRamFlashUC
        Dim _cfgState As ConfigType

        'must make sure the correct module is selected in the file RAM Flash usercontrol to start with
        If _FileRamFlashUC IsNot Nothing Then

            ' The current selection is taken from the user control, not from
            ' Me.ConfigurationType.
            _cfgState = _FileRamFlashUC.ConfigurationType


            Dim _requiredCanFile As Boolean
            Dim _requiredCanRam As Boolean
            Dim _requiredCanFlash As Boolean
            Dim _canFile As Boolean
            Dim _canRAM As Boolean
            Dim _canFlash As Boolean

            _FileRamFlashUC.GetEnabledStates(_requiredCanFile, _requiredCanRam, _requiredCanFlash)  'get current state
            FileRamFlashStatus.ConsolidateResults(FileRamFlashStatus.GetStatus(MyBase.App, MyBase.App.GetDatabase.DB.GetViewUniqueBlockNumList(MyBase.View.Name, False).ToArray), _canFile, _canRAM, _canFlash) 'fetch active state

            ' When availability already matches what the control shows, the selection is kept
            ' as is.
            If _canFile.Equals(_requiredCanFile) AndAlso _canRAM.Equals(_requiredCanRam) AndAlso _canFlash.Equals(_requiredCanFlash) Then
                '   do nothing
            Else
                Dim _reset As Boolean = False

                'needs an update to match the current state
                _FileRamFlashUC.UpdateAvailableState(_canFile, _canRAM, _canFlash)
                ' The options pair as File to LOGIC, RAM to SETTINGS and Flash to FLASH. For
                ' example, if LOGIC is selected and File has just become unavailable, the
                ' selection falls back to the default.
                If ((_canFile = False) And (_cfgState = ConfigType.FileCfg)) Then
                    _reset = True
                ElseIf ((_canRAM = False) And (_cfgState = ConfigType.RamCfg)) Then
                    _reset = True
                ElseIf ((_canFlash = False) And (_cfgState = ConfigType.FLASH)) Then
                    _reset = True
                End If

                ' The default may still be -1, and that value is then stored as well.
                If _reset OrElse _cfgState = ConfigType.NA Then
                    _cfgState = GetDefaultConfig()
                End If

                ' The control, the controller and the property bag are all set to the same
                ' value, so later activations restore it.
                _FileRamFlashUC.ConfigurationType = _cfgState 'tell the module my desired state
                Me.ConfigurationType = _cfgState

                Me.SetDomainProperty(Me.PropertyBagID, Me.ConfigurationType) 'save the state

            End If
            'run baseclass update
            MyBase.UpdateScreen()
        End If
    End Sub
End Class
