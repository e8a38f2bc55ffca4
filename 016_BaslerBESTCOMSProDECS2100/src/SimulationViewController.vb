''' <summary>
''' Controller that gathers ports and displays view.
''' </summary>
Public Class SimulationViewController
    Inherits BaseEZSettingsMeterController
    Implements ISimulationControllerBase
    Implements ISimulationController

#Region "Private Members"

    Private WithEvents _simview As BaseSimView
    Private _simviewII As ISimulationViewII

    Private _simcon_logicBlock As ECM2.SimCon_LogicBlock
    Private _pcControlLogicBlock As ECM2.PcControlLogicBlock
    Private _statusLogicBlock As ECM2.StatSystemLogicBlock

#End Region

#Region "Public Properties"

    Public ReadOnly Property Configuration() As Utilities.ConfigType Implements ISimulationControllerBase.Configuration
        Get
            Return ConfigurationType
        End Get
    End Property

    ''' <summary>
    ''' Starts from the screen's own editability, then only turns it off: File or Unknown
    ''' configuration, or any device state other than online or connected, makes the screen
    ''' read-only.
    ''' </summary>
    Protected Overrides ReadOnly Property IsEditable() As Boolean Implements ISimulationControllerBase.IsEditable
        Get
            'ascertain editability based on users screen availability
            Dim appEditMode As Boolean = IsScreenEditable

            'then check config type
            'then check device state

            Select Case ConfigurationType

                Case Utilities.ConfigType.File, Utilities.ConfigType.Unknown
                    'make sure screen is disabled

                    appEditMode = False
            End Select

            'check device state, locks, etc
            Select Case App.DeviceState.State
                Case ccTool.DeviceState.ONLINE, ccTool.DeviceState.CONNECTED
                    'editable
                Case Else
                    appEditMode = False
            End Select

            Return appEditMode

        End Get
    End Property

    ''' <summary>
    ''' Reads the view's flag, so InitializeController must have run first; before that _simviewII
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property IsSimPcControlEnabled As Boolean Implements ISimulationController.IsSimPcControlEnabled
        Get
            'return vlaue via interface
            If Convert.ToBoolean(_simviewII.PropPCCtrlOn) Then
                Return CBool(_simviewII.PropPCCtrlOn)
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property IsSimRunning As Boolean Implements ISimulationController.IsSimRunning
        Get
            'return vlaue via interface
            If Convert.ToBoolean(_simviewII.PropSimConOn) Then
                Return CBool(_simviewII.PropSimConOn)

            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Depends on the logic block made in InitCustom.
    ''' </summary>
    Public ReadOnly Property IsTurbineModeOn As Boolean Implements ISimulationController.IsTurbineModeOn
        Get
            'ask logic block if turbine mode has been enabled
            Return _simcon_logicBlock.IsTurbineModeOn
        End Get
    End Property


#End Region

#Region "Overrides"

    ''' <summary>
    ''' One time initialization happens here.
    ''' The view membership is set.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitCustom()

        'set the logic blocks
        _simcon_logicBlock = New ECM2.SimCon_LogicBlock(App, ConfigurationType)
        ' All three blocks and DxBlock are assigned before MyBase.InitCustom is called; the mode
        ' and status methods below return quietly while these are still Nothing.
        _pcControlLogicBlock = New ECM2.PcControlLogicBlock(App, ConfigurationType)
        _statusLogicBlock = New ECM2.StatSystemLogicBlock(App, ConfigurationType)

        'this block used for things like desc, io ops, etc
        DxBlock = _simcon_logicBlock


        'Perform base class initalization
        MyBase.InitCustom()

        'set the update ratio of 1
        SettingToMeterUpdateRatio = 1

        'setup AutoRefreshInterval
        AutoRefreshTimeIntervalMS = CInt(TimeSpan.FromMilliseconds(500).TotalMilliseconds)

    End Sub

    ''' <summary>
    ''' Initialize anything that can only happen once the view has been instantiated
    ''' </summary>
    Protected Overrides Sub InitializeController(ByVal app As MainLibrary.IApplication, ByVal viewname As String,
                                                 ByVal viewnamesuffix As String, ByVal viewText As String)
        ' The view must be a BaseSimView that also implements ISimulationViewII, or the
        ' DirectCasts below throw InvalidCastException.
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

        'set the view
        _simview = DirectCast(View, BaseSimView)

        'set the view ii
        _simviewII = DirectCast(View, ISimulationViewII)

        'set the config type
        If app.IsConnected Then
            ' Without a connection the controller works on File, which IsEditable always treats as
            ' read-only.
            ConfigurationType = Utilities.ConfigType.Hardware
        Else
            ConfigurationType = Utilities.ConfigType.File
        End If

        'enable auto-refresh
        AutoRefreshEnabled = True

    End Sub

    Friend Function GetViewBlockNumber(ByVal viewName As String) As Integer
        Return dataEx.DBData.DB.GetViewBlockNumber(viewName)
    End Function

    Private Function ISimulationControllerBase_GetViewBlockNumber(viewName As String) As Integer Implements ISimulationControllerBase.GetViewBlockNumber
        Return GetViewBlockNumber(viewName)
    End Function

    ''' <summary>
    ''' enable is written as given, so a True stays set until a later call passes False; the raise
    ''' and lower methods below follow the same rule.
    ''' </summary>
    Friend Sub LowerSpeedReference(enable As Boolean)

        'set sim con adjust speed down
        _simcon_logicBlock.UpdateBooleanValue(ECM2.SimCon_LogicBlock.SimCon_LogicBlockKeys.AdjustDown, enable)
    End Sub

    Friend Sub RaiseSpeedReference(enable As Boolean)

        'set sim con adjust speed up
        _simcon_logicBlock.UpdateBooleanValue(ECM2.SimCon_LogicBlock.SimCon_LogicBlockKeys.AdjustUp, enable)
    End Sub

    Friend Sub LowerAutoReference(enable As Boolean)

        ' Unlike the speed block, this one is created and disposed on every call.
        Using _acVltAdjLogicBlock As New ECM2.AcVltAdjLogicBlock(App, ConfigurationType)

            'set sim con adjust auto down
            _acVltAdjLogicBlock.UpdateBooleanValue(ECM2.AcVltAdjLogicBlock.ACVLTADJ_SubKeys.Down, enable)

        End Using

    End Sub

    Friend Sub RaiseAutoReference(enable As Boolean)

        Using _acVltAdjLogicBlock As New ECM2.AcVltAdjLogicBlock(App, ConfigurationType)

            'set sim con adjust auto up
            _acVltAdjLogicBlock.UpdateBooleanValue(ECM2.AcVltAdjLogicBlock.ACVLTADJ_SubKeys.Up, enable)

        End Using

    End Sub

    Friend Sub LowerManualReference(enable As Boolean)

        Using _manualModeLogicBlock As New ECM2.ManAdjLogicBlock(App, ConfigurationType)

            'set sim con adjust manual down
            _manualModeLogicBlock.UpdateBooleanValue(ECM2.ManAdjLogicBlock.MANADJ_SubKeys.Down, enable)

        End Using

    End Sub

    Friend Sub RaiseManualReference(enable As Boolean)

        Using _manualModeLogicBlock As New ECM2.ManAdjLogicBlock(App, ConfigurationType)

            'set sim con adjust manual up
            _manualModeLogicBlock.UpdateBooleanValue(ECM2.ManAdjLogicBlock.MANADJ_SubKeys.Up, enable)

        End Using

    End Sub

    ''' <summary>
    ''' Returns a name only when the exciter output is assigned with type Blk_i; an empty string
    ''' means unassigned or some other assignment type.
    ''' </summary>
    Friend Function GetConnectedExciterBlock() As String

        'create return value
        Dim retVal As String = String.Empty

        'obtain the name of the block connected to our exciter output
        Dim exciterAssign As ccTool.App.Assignment = _simcon_logicBlock.GetPortAssignment(
            ECM2.SimCon_LogicBlock.SimCon_LogicBlockKeys.ExcitationControlOut, Configuration)

        If exciterAssign IsNot Nothing AndAlso exciterAssign.Type = ccTool.App.AssignmentType.Blk_i Then
            retVal = exciterAssign.BlockName
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Same rule as GetConnectedExciterBlock, applied to the Speed input of a GenSimLogicBlock
    ''' built for this call.
    ''' </summary>
    Friend Function GetConnectedEngineBlock() As String

        'create return value
        Dim retVal As String = String.Empty

        'obtain the name of the block connected to engin speed input
        Dim engineAssign As ccTool.App.Assignment = New ECM2. _
            GenSimLogicBlock(App, Configuration).GetPortAssignment(
            ECM2.GenSimLogicBlock.GENSIM_SubKeys.Speed, Configuration)

        If engineAssign IsNot Nothing AndAlso engineAssign.Type = ccTool.App.AssignmentType.Blk_i Then
            retVal = engineAssign.BlockName
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Gives False rather than failing while the status block does not exist yet.
    ''' </summary>
    Friend Function IsAutoMode() As Boolean
        Dim retVal As Boolean = False

        'ask status block..
        If _statusLogicBlock IsNot Nothing Then
            retVal = _statusLogicBlock.IsAutoMode()
        End If

        Return retVal

    End Function


    Friend Function IsManualMode() As Boolean
        Dim retVal As Boolean = False

        'ask status block..
        If _statusLogicBlock IsNot Nothing Then
            retVal = _statusLogicBlock.IsManualMode()
        End If

        Return retVal

    End Function


    ''' <summary>
    ''' Only sets ToAutomatic to True; UpdateScreen calls ResetPorts on this block after each view
    ''' update.
    ''' </summary>
    Friend Sub EnableAutoMode()

        If _pcControlLogicBlock IsNot Nothing Then
            _pcControlLogicBlock.UpdateBooleanValue(ECM2.PcControlLogicBlock.PcControlSubKeys.ToAutomatic, True)
        End If

    End Sub


    Friend Sub EnableManualMode()

        If _pcControlLogicBlock IsNot Nothing Then
            _pcControlLogicBlock.UpdateBooleanValue(ECM2.PcControlLogicBlock.PcControlSubKeys.ToManual, True)
        End If

    End Sub


    Private Sub FileRamFlashStateChanged(sender As Object, cfgType As Utilities.ConfigType) _
        Handles _simview.ConfigChanged
    End Sub

    Private Function GetDefaultConfig() As Utilities.ConfigType
        'set the config type
        Dim cfgType As Utilities.ConfigType = Utilities.ConfigType.Hardware
        If App.IsConnected Then
            cfgType = Utilities.ConfigType.Hardware
        Else
            cfgType = Utilities.ConfigType.File
        End If
        Return cfgType
    End Function

    Protected Overrides Sub UpdateScreen()
        MyBase.UpdateScreen()

        'reset ports
        _simview.UpdateView()
        ' Runs after the view update, so the view reads block state before the PC control ports
        ' are reset.
        _pcControlLogicBlock.ResetPorts()

    End Sub

    Private Sub EnableDiagramButton(ByVal btn As Button, ByVal highlight As Boolean)
        If highlight Then
            btn.BackColor = SystemColors.Info
        Else
            btn.BackColor = Color.WhiteSmoke
        End If
    End Sub

    ''' <summary>
    ''' Show popup simulation settings view
    ''' </summary>
    ''' <param name="frmname">view class name (must implement ISimulationView interface)</param>
    ''' <param name="title">modal form title</param>
    ''' <remarks></remarks>
    Private Sub ShowPopupview(ByVal frmname As String, title As String) _
        Handles _simview.PopupView


        ' ShowDialog blocks until the pop-up closes, so Destroy runs after the user is done and
        ' before Using disposes the view; frmname must name a Form that implements ISimulationView
        ' or the casts throw.
        Dim controller = New SimulationSettingsController(Me)
        Using view As ISimulationView = DirectCast(controller.CreateEZView(App, frmname, title, Nothing), ISimulationView)
            view.IsModal = True
            DirectCast(view, Form).ShowDialog()
            controller.Destroy()
        End Using

    End Sub

#End Region

    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()

        'full of good rules!
        _ezsettingsrules.AddRule_ViewBlocksExistInCurrentConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInCurrentConfiguration()
    End Sub
End Class
