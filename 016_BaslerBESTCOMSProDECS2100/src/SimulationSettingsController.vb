Imports Basler.BESTCOMSPro.ECM2
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class SimulationSettingsController
    Inherits BaseEZSettingsController
    Implements ISimulationControllerBase, ISimulationController

#Region " Member Variables "
    Private Const PropBagId As String = "SimulationController"
    Dim WithEvents _simview As BaseSimView
    Dim _simcon_logicBlock As SimCon_LogicBlock
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Create the Simulation Settings Controller
    ''' </summary>
    ''' <param name="simViewController">Simulation View Controller</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal simViewController As SimulationViewController)
        MyBase.New()

        ' The security level is taken from the view controller.
        MinimumSecurityLevel = simViewController.MinimumSecurityLevel

    End Sub

    ''' <summary>
    '''  Default Constructor 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        MyBase.New()

    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' Custom controller code after InitializeComponent
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitCustom()
        ' The logic block must be assigned to DxBlock before the base initialization runs, so
        ' the base class works with this block.
        _simcon_logicBlock = New SimCon_LogicBlock(App, ConfigurationType)
        DxBlock = _simcon_logicBlock
        MyBase.InitCustom()
    End Sub

    ''' <summary>
    ''' Assign the view type ID to the first screen
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeController(ByVal app As IApplication, _
                                                 ByVal viewname As String, _
                                                 ByVal viewnamesuffix As String, _
                                                 ByVal viewText As String)

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)


        ' CType throws InvalidCastException if the view is not a BaseSimView. Assigning the
        ' WithEvents field is what connects FileRamFlashStateChanged to the view's
        ' ConfigChanged.
        _simview = CType(View, BaseSimView)

        ConfigurationType = GetScreenConfig()


    End Sub

    ''' <summary>
    ''' At the end of the initialization sequence.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()
        ' Refresh once right away so the screen shows current values without waiting for the
        ' first automatic refresh.
        AutoRefreshEnabled = True
        UpdateScreen()

    End Sub

    ''' <summary>
    ''' Update the screen focusing on the current tab.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub UpdateScreen()
        ' Reload the saved choice first so the base refresh and the view both use the same
        ' source.
        ConfigurationType = GetScreenConfig()
        MyBase.UpdateScreen()
        ToggleButtons()
        _simview.UpdateView()
    End Sub

#Region " Toggle Buttons "
    ''' <summary>
    ''' Toggle the simulation buttons
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToggleButtons()

        'Toggle simulation pc control output keys and input keys
        ToggleKey(SimCon_LogicBlock.SimCon_LogicBlockKeys.PB_SIMCON_SIMCON_PCCNTR, SimCon_LogicBlock.SimCon_LogicBlockKeys.EZ_SIMCON_PCCNTR)

    End Sub


    ''' <summary>
    ''' Toggle an input key, if the output key is set.
    ''' </summary>
    ''' <param name="outputKey"></param>
    ''' <param name="inputKey"></param>
    ''' <remarks></remarks>
    Private Sub ToggleKey(outputKey As ECM2.SimCon_LogicBlock.SimCon_LogicBlockKeys, _
                          inputKey As ECM2.SimCon_LogicBlock.SimCon_LogicBlockKeys)


        ' Clears the input only when the unit reports the output key set and the input is
        ' still on, so no write is sent when the input is already off. This check runs on
        ' every screen update.
        If _simcon_logicBlock.GetBooleanValue(outputKey) AndAlso 'Get Key
            _simcon_logicBlock.GetBooleanValue(inputKey) Then       'Get Input

            'update the input key, to send to unit
            _simcon_logicBlock.UpdateBooleanValue(inputKey, False)

        End If

    End Sub
#End Region

#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' A configuration was changed, was it this controller's change?
    ''' </summary>
    ''' <param name="newConfig"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Private Sub SimulationController_ConfigChanged(newConfig As ConfigType, context As Object) Handles MyBase.ConfigChanged
        ' Only changes raised by this controller carry a SimContext, so changes announced by
        ' other screens are ignored here.
        If TypeOf (context) Is SimContext Then
            UpdateScreen()
        End If

    End Sub

    ''' <summary>
    ''' configuration was calculated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Private Sub FileRamFlashStateChanged(sender As Object, cfgType As ConfigType) Handles _simview.ConfigChanged

        Dim simulationContext = New SimContext

        ' The choice must be saved to the property bag before UpdateScreen, because
        ' UpdateScreen reloads ConfigurationType from there and would otherwise revert it to
        ' the saved or default value.
        ConfigurationType = cfgType

        'Set Screen selection on Changed
        SetScreenConfig(cfgType)

        'Send notification to app.
        App.OnConfigChanged(cfgType, simulationContext)
        ' Runs after the app has been notified, so the refresh reflects the newly selected
        ' source.
        UpdateScreen()

    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Saves the selected system to the app.PropertyBag.
    ''' </summary>
    ''' <param name="configuration"></param>
    ''' <remarks></remarks>
    Private Sub SetScreenConfig(configuration As ConfigType)

        ' An existing entry is overwritten rather than added a second time under the same key.
        If App.PropertyBag.Keys.Contains(PropBagId) Then
            App.PropertyBag(PropBagId) = configuration
        Else
            App.PropertyBag.Add(key:=PropBagId, value:=configuration)
        End If
    End Sub

    ''' <summary>
    ''' Retrieves the saved system selection, if one exists, otherwise calculates a default
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetScreenConfig() As ConfigType

        ' A saved choice wins over the connection state; the default is recalculated on every
        ' call until a choice is saved.
        If App.PropertyBag.Keys.Contains(PropBagId) Then
            Return CType(App.PropertyBag(PropBagId), ConfigType)
        End If

        Return GetDefaultConfig()

    End Function

    ''' <summary>
    ''' Set the Default Configuration
    ''' </summary>
    ''' <returns>Online or Offline</returns>
    ''' <remarks></remarks>
    Private Function GetDefaultConfig() As ConfigType

        ' Checks the connection at call time, so the default can change between calls while
        ' nothing is saved.
        If App.IsConnected Then

            'Select Online as Default
            Return ConfigType.Online

        Else

            'Select the FileRamFlash App code as Default
            Return ConfigType.FileRamFlash

        End If

    End Function

#End Region

#Region " Simulation Rules "
    ''' <summary>
    ''' Initialize Simulation Screen Rules. 
    ''' Call once from Initialize method.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()

        ' ViewBlock Rules
        _ezsettingsrules.AddRule_ViewBlocksExistInAnyConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInAnyConfiguration()

    End Sub

#End Region

#Region "Simulation Settings Controller"

    Protected ReadOnly Property IsEditable As Boolean Implements ISimulationControllerBase.IsEditable

        Get
            ' Recorder-format data is never editable, whatever the security level.
            Return IsScreenEditable And ConfigurationType <> ConfigType.FilerecorderFormat
        End Get
    End Property

    ReadOnly Property Configuration As Basler.BESTCOMSPro.Utilities.ConfigType Implements ISimulationControllerBase.Configuration
        Get
            Return ConfigurationType
        End Get
    End Property

    ReadOnly Property IsSimPcControlEnabled As Boolean Implements ISimulationController.IsSimPcControlEnabled

        Get
            Return _simcon_logicBlock.IsPCCtrlOn
        End Get
    End Property

    ReadOnly Property IsSimRunning As Boolean Implements ISimulationController.IsSimRunning

        Get
            Return _simcon_logicBlock.IsSimConOn
        End Get
    End Property

    ReadOnly Property IsTurbineModeOn() As Boolean Implements ISimulationController.IsTurbineModeOn
        Get
            Return _simcon_logicBlock.IsTurbineModeOn
        End Get
    End Property

    Friend Function GetViewBlockNumber(viewName As String) As Integer
        Return dataEx.DBData.DB.GetViewBlockNumber(viewName)
    End Function

    ''' <summary>
    ''' Private interface implementation that forwards to the Friend method, so both give the
    ''' same result.
    ''' </summary>
    Private Function GetViewBlockNumberInterface(viewName As String) As Integer Implements ISimulationControllerBase.GetViewBlockNumber
        Return GetViewBlockNumber(viewName)
    End Function

#End Region 'Simulation Controller

#Region "Private Context Class"
    ''' <summary>
    ''' Carries no data; its type alone marks a config change as coming from this screen, and
    ''' being private no other class can create one.
    ''' </summary>
    Private Class SimContext
        Sub New()

        End Sub
    End Class
#End Region
End Class
