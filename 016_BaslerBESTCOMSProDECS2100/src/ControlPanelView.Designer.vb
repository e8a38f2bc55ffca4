<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPanelView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlPanelView))
        Me.uiAlarmGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiAlarmActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiAutoSyncActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiAutoSyncEnabledState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiVoltMatchGroup = New System.Windows.Forms.GroupBox()
        Me.uiVoltMatchAlarmTable = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVoltMatchCompleteState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiVoltMatchEnabledState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiAutoSyncGroup = New System.Windows.Forms.GroupBox()
        Me.uiAutoSyncAlarmTable = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSimActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiPssGroup = New System.Windows.Forms.GroupBox()
        Me.uiPSSAlarmTable = New System.Windows.Forms.TableLayoutPanel()
        Me.uiPssActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiPssEnabledState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiSimulationGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiAutoGroup = New System.Windows.Forms.GroupBox()
        Me.uiAutoModeMasterTable = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiAutoState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiAutoMode = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.uiAutoModeSetpointTable = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiAvrLower = New System.Windows.Forms.Button()
        Me.uiAvrRaise = New System.Windows.Forms.Button()
        Me.uiAvrSetPP2 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.uiAvrSetPP1 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.uiAvrSetpoint = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiAvrPP2 = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiAvrPP1 = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiAvrHdr = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiAVR_PP1_LED = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiAVR_PP2_LED = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiManualGroup = New System.Windows.Forms.GroupBox()
        Me.uiManualModeMasterTable = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiManualState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiManualMode = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.uiManualModeSetpointTable = New System.Windows.Forms.TableLayoutPanel()
        Me.uiManAdjustSetpoint = New Basler.BESTCOMSPro.MainLibrary.EZMeterValue()
        Me.uiManAdjSetPP2 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.uiManAdjSetPP1 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiManAdjLower = New System.Windows.Forms.Button()
        Me.uiManAdjRaise = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uiManAdjustPP1 = New Basler.BESTCOMSPro.MainLibrary.EZMeterValue()
        Me.uiManAdjustPP2 = New Basler.BESTCOMSPro.MainLibrary.EZMeterValue()
        Me.uiManPP1_LED = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiManPP2_LED = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiVarGroup = New System.Windows.Forms.GroupBox()
        Me.uiVarModeMasterTable = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVarActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiVarEnabledState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiVarModeSetpointTable = New System.Windows.Forms.TableLayoutPanel()
        Me.uiVarSetPP1 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiVarLower = New System.Windows.Forms.Button()
        Me.uiVarRaise = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.uiVarSetpoint = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiVarPP1 = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiVarModeHdr = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn()
        Me.uiVarPP1_LED = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiPfGroup = New System.Windows.Forms.GroupBox()
        Me.uiPFModeMasterTable = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiPfActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiPfEnabledState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiPFModeSetpointTable = New System.Windows.Forms.TableLayoutPanel()
        Me.uiPfSetpoint = New Basler.BESTCOMSPro.MainLibrary.EZMeterValue()
        Me.uiPfSetPP1 = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiPfLower = New System.Windows.Forms.Button()
        Me.uiPfRaise = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.uiPfPP1 = New Basler.BESTCOMSPro.MainLibrary.EZMeterValue()
        Me.uiPfPP1_LED = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiNullBalanceGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiNullBalanceActiveState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiBreakerGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.ui52GState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.ui41AStatus = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiLocalStatusGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiRemoteState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiLocalState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiFlowTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStart = New System.Windows.Forms.Button()
        Me.uiStop = New System.Windows.Forms.Button()
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiClearAlarms = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.uiClearTrips = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiAlarmGroup.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.uiVoltMatchGroup.SuspendLayout()
        Me.uiVoltMatchAlarmTable.SuspendLayout()
        Me.uiAutoSyncGroup.SuspendLayout()
        Me.uiAutoSyncAlarmTable.SuspendLayout()
        Me.uiPssGroup.SuspendLayout()
        Me.uiPSSAlarmTable.SuspendLayout()
        Me.uiSimulationGroup.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.uiAutoGroup.SuspendLayout()
        Me.uiAutoModeMasterTable.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiAutoModeSetpointTable.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiManualGroup.SuspendLayout()
        Me.uiManualModeMasterTable.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiManualModeSetpointTable.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiVarGroup.SuspendLayout()
        Me.uiVarModeMasterTable.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.uiVarModeSetpointTable.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiPfGroup.SuspendLayout()
        Me.uiPFModeMasterTable.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.uiPFModeSetpointTable.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.uiNullBalanceGroup.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.uiBreakerGroup.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.uiLocalStatusGroup.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.uiFlowTop.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiAlarmGroup
        '
        resources.ApplyResources(Me.uiAlarmGroup, "uiAlarmGroup")
        Me.uiAlarmGroup.Controls.Add(Me.FlowLayoutPanel9)
        Me.uiAlarmGroup.Name = "uiAlarmGroup"
        Me.uiAlarmGroup.TabStop = False
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.uiAlarmActiveState)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'uiAlarmActiveState
        '
        resources.ApplyResources(Me.uiAlarmActiveState, "uiAlarmActiveState")
        Me.uiAlarmActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiAlarmActiveState.HideErrorBorders = False
        Me.uiAlarmActiveState.Name = "uiAlarmActiveState"
        Me.uiAlarmActiveState.SimulatedData = False
        Me.uiAlarmActiveState.TabStop = False
        '
        'uiAutoSyncActiveState
        '
        resources.ApplyResources(Me.uiAutoSyncActiveState, "uiAutoSyncActiveState")
        Me.uiAutoSyncActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiAutoSyncActiveState.HideErrorBorders = False
        Me.uiAutoSyncActiveState.Name = "uiAutoSyncActiveState"
        Me.uiAutoSyncActiveState.SimulatedData = False
        Me.uiAutoSyncActiveState.TabStop = False
        '
        'uiAutoSyncEnabledState
        '
        resources.ApplyResources(Me.uiAutoSyncEnabledState, "uiAutoSyncEnabledState")
        Me.uiAutoSyncEnabledState.BackColor = System.Drawing.SystemColors.Control
        Me.uiAutoSyncEnabledState.HideErrorBorders = False
        Me.uiAutoSyncEnabledState.Name = "uiAutoSyncEnabledState"
        Me.uiAutoSyncEnabledState.SimulatedData = False
        Me.uiAutoSyncEnabledState.TabStop = False
        '
        'uiVoltMatchGroup
        '
        resources.ApplyResources(Me.uiVoltMatchGroup, "uiVoltMatchGroup")
        Me.uiVoltMatchGroup.Controls.Add(Me.uiVoltMatchAlarmTable)
        Me.uiVoltMatchGroup.Name = "uiVoltMatchGroup"
        Me.uiVoltMatchGroup.TabStop = False
        '
        'uiVoltMatchAlarmTable
        '
        resources.ApplyResources(Me.uiVoltMatchAlarmTable, "uiVoltMatchAlarmTable")
        Me.uiVoltMatchAlarmTable.Controls.Add(Me.uiVoltMatchCompleteState, 1, 0)
        Me.uiVoltMatchAlarmTable.Controls.Add(Me.uiVoltMatchEnabledState, 0, 0)
        Me.uiVoltMatchAlarmTable.Name = "uiVoltMatchAlarmTable"
        '
        'uiVoltMatchCompleteState
        '
        resources.ApplyResources(Me.uiVoltMatchCompleteState, "uiVoltMatchCompleteState")
        Me.uiVoltMatchCompleteState.BackColor = System.Drawing.SystemColors.Control
        Me.uiVoltMatchCompleteState.HideErrorBorders = False
        Me.uiVoltMatchCompleteState.Name = "uiVoltMatchCompleteState"
        Me.uiVoltMatchCompleteState.SimulatedData = False
        Me.uiVoltMatchCompleteState.TabStop = False
        '
        'uiVoltMatchEnabledState
        '
        resources.ApplyResources(Me.uiVoltMatchEnabledState, "uiVoltMatchEnabledState")
        Me.uiVoltMatchEnabledState.BackColor = System.Drawing.SystemColors.Control
        Me.uiVoltMatchEnabledState.HideErrorBorders = False
        Me.uiVoltMatchEnabledState.Name = "uiVoltMatchEnabledState"
        Me.uiVoltMatchEnabledState.SimulatedData = False
        Me.uiVoltMatchEnabledState.TabStop = False
        '
        'uiAutoSyncGroup
        '
        resources.ApplyResources(Me.uiAutoSyncGroup, "uiAutoSyncGroup")
        Me.uiAutoSyncGroup.Controls.Add(Me.uiAutoSyncAlarmTable)
        Me.uiAutoSyncGroup.Name = "uiAutoSyncGroup"
        Me.uiAutoSyncGroup.TabStop = False
        '
        'uiAutoSyncAlarmTable
        '
        resources.ApplyResources(Me.uiAutoSyncAlarmTable, "uiAutoSyncAlarmTable")
        Me.uiAutoSyncAlarmTable.Controls.Add(Me.uiAutoSyncActiveState, 1, 0)
        Me.uiAutoSyncAlarmTable.Controls.Add(Me.uiAutoSyncEnabledState, 0, 0)
        Me.uiAutoSyncAlarmTable.Name = "uiAutoSyncAlarmTable"
        '
        'uiSimActiveState
        '
        resources.ApplyResources(Me.uiSimActiveState, "uiSimActiveState")
        Me.uiSimActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiSimActiveState.HideErrorBorders = False
        Me.uiSimActiveState.Name = "uiSimActiveState"
        Me.uiSimActiveState.SimulatedData = False
        Me.uiSimActiveState.TabStop = False
        '
        'uiPssGroup
        '
        resources.ApplyResources(Me.uiPssGroup, "uiPssGroup")
        Me.uiPssGroup.Controls.Add(Me.uiPSSAlarmTable)
        Me.uiPssGroup.Name = "uiPssGroup"
        Me.uiPssGroup.TabStop = False
        '
        'uiPSSAlarmTable
        '
        resources.ApplyResources(Me.uiPSSAlarmTable, "uiPSSAlarmTable")
        Me.uiPSSAlarmTable.Controls.Add(Me.uiPssActiveState, 1, 0)
        Me.uiPSSAlarmTable.Controls.Add(Me.uiPssEnabledState, 0, 0)
        Me.uiPSSAlarmTable.Name = "uiPSSAlarmTable"
        '
        'uiPssActiveState
        '
        resources.ApplyResources(Me.uiPssActiveState, "uiPssActiveState")
        Me.uiPssActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssActiveState.HideErrorBorders = False
        Me.uiPssActiveState.Name = "uiPssActiveState"
        Me.uiPssActiveState.SimulatedData = False
        Me.uiPssActiveState.TabStop = False
        '
        'uiPssEnabledState
        '
        resources.ApplyResources(Me.uiPssEnabledState, "uiPssEnabledState")
        Me.uiPssEnabledState.BackColor = System.Drawing.SystemColors.Control
        Me.uiPssEnabledState.HideErrorBorders = False
        Me.uiPssEnabledState.Name = "uiPssEnabledState"
        Me.uiPssEnabledState.SimulatedData = False
        Me.uiPssEnabledState.TabStop = False
        '
        'uiSimulationGroup
        '
        resources.ApplyResources(Me.uiSimulationGroup, "uiSimulationGroup")
        Me.uiSimulationGroup.Controls.Add(Me.FlowLayoutPanel10)
        Me.uiSimulationGroup.Name = "uiSimulationGroup"
        Me.uiSimulationGroup.TabStop = False
        '
        'FlowLayoutPanel10
        '
        resources.ApplyResources(Me.FlowLayoutPanel10, "FlowLayoutPanel10")
        Me.FlowLayoutPanel10.Controls.Add(Me.uiSimActiveState)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        '
        'uiAutoGroup
        '
        resources.ApplyResources(Me.uiAutoGroup, "uiAutoGroup")
        Me.uiAutoGroup.Controls.Add(Me.uiAutoModeMasterTable)
        Me.uiAutoGroup.Name = "uiAutoGroup"
        Me.uiAutoGroup.TabStop = False
        '
        'uiAutoModeMasterTable
        '
        resources.ApplyResources(Me.uiAutoModeMasterTable, "uiAutoModeMasterTable")
        Me.uiAutoModeMasterTable.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.uiAutoModeMasterTable.Controls.Add(Me.uiAutoModeSetpointTable, 1, 0)
        Me.uiAutoModeMasterTable.Name = "uiAutoModeMasterTable"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiAutoState, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiAutoMode, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiAutoState
        '
        resources.ApplyResources(Me.uiAutoState, "uiAutoState")
        Me.uiAutoState.BackColor = System.Drawing.SystemColors.Control
        Me.uiAutoState.HideErrorBorders = False
        Me.uiAutoState.Name = "uiAutoState"
        Me.uiAutoState.SimulatedData = False
        Me.uiAutoState.TabStop = False
        '
        'uiAutoMode
        '
        resources.ApplyResources(Me.uiAutoMode, "uiAutoMode")
        Me.uiAutoMode.Image = Nothing
        Me.uiAutoMode.Name = "uiAutoMode"
        Me.uiAutoMode.SizeToContents = True
        '
        'uiAutoModeSetpointTable
        '
        resources.ApplyResources(Me.uiAutoModeSetpointTable, "uiAutoModeSetpointTable")
        Me.uiAutoModeSetpointTable.Controls.Add(Me.FlowLayoutPanel2, 1, 1)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAvrSetPP2, 1, 3)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAvrSetPP1, 1, 2)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.Label1, 0, 1)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.Label2, 0, 3)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.Label10, 0, 2)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAvrSetpoint, 3, 1)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAvrPP2, 3, 3)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAvrPP1, 3, 2)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAvrHdr, 3, 0)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAVR_PP1_LED, 2, 2)
        Me.uiAutoModeSetpointTable.Controls.Add(Me.uiAVR_PP2_LED, 2, 3)
        Me.uiAutoModeSetpointTable.Name = "uiAutoModeSetpointTable"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiAvrLower)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiAvrRaise)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiAvrLower
        '
        Me.uiAvrLower.Image = My.Resources.Resources.Lower
        resources.ApplyResources(Me.uiAvrLower, "uiAvrLower")
        Me.uiAvrLower.Name = "uiAvrLower"
        Me.uiToolTip.SetToolTip(Me.uiAvrLower, resources.GetString("uiAvrLower.ToolTip"))
        Me.uiAvrLower.UseVisualStyleBackColor = True
        '
        'uiAvrRaise
        '
        Me.uiAvrRaise.Image = My.Resources.Resources.Raise
        resources.ApplyResources(Me.uiAvrRaise, "uiAvrRaise")
        Me.uiAvrRaise.Name = "uiAvrRaise"
        Me.uiToolTip.SetToolTip(Me.uiAvrRaise, resources.GetString("uiAvrRaise.ToolTip"))
        Me.uiAvrRaise.UseVisualStyleBackColor = True
        '
        'uiAvrSetPP2
        '
        resources.ApplyResources(Me.uiAvrSetPP2, "uiAvrSetPP2")
        Me.uiAvrSetPP2.Image = Nothing
        Me.uiAvrSetPP2.Name = "uiAvrSetPP2"
        Me.uiAvrSetPP2.SizeToContents = True
        '
        'uiAvrSetPP1
        '
        resources.ApplyResources(Me.uiAvrSetPP1, "uiAvrSetPP1")
        Me.uiAvrSetPP1.Image = Nothing
        Me.uiAvrSetPP1.Name = "uiAvrSetPP1"
        Me.uiAvrSetPP1.SizeToContents = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Name = "Label10"
        '
        'uiAvrSetpoint
        '
        resources.ApplyResources(Me.uiAvrSetpoint, "uiAvrSetpoint")
        Me.uiAvrSetpoint.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiAvrSetpoint.Caption = "Caption"
        Me.uiAvrSetpoint.HideErrorBorders = False
        Me.uiAvrSetpoint.Name = "uiAvrSetpoint"
        Me.uiAvrSetpoint.ShowCaption = False
        Me.uiAvrSetpoint.ShowPerUnitValues = True
        Me.uiAvrSetpoint.ShowRatedValues = True
        Me.uiAvrSetpoint.ShowUnits = True
        Me.uiAvrSetpoint.SimulatedData = False
        Me.uiAvrSetpoint.TabStop = False
        Me.uiAvrSetpoint.Units = "Volts"
        '
        'uiAvrPP2
        '
        resources.ApplyResources(Me.uiAvrPP2, "uiAvrPP2")
        Me.uiAvrPP2.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiAvrPP2.Caption = "Caption"
        Me.uiAvrPP2.HideErrorBorders = False
        Me.uiAvrPP2.Name = "uiAvrPP2"
        Me.uiAvrPP2.ShowCaption = False
        Me.uiAvrPP2.ShowPerUnitValues = True
        Me.uiAvrPP2.ShowRatedValues = True
        Me.uiAvrPP2.ShowUnits = True
        Me.uiAvrPP2.SimulatedData = False
        Me.uiAvrPP2.TabStop = False
        Me.uiAvrPP2.Units = "Volts"
        '
        'uiAvrPP1
        '
        resources.ApplyResources(Me.uiAvrPP1, "uiAvrPP1")
        Me.uiAvrPP1.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiAvrPP1.Caption = "Caption"
        Me.uiAvrPP1.HideErrorBorders = False
        Me.uiAvrPP1.Name = "uiAvrPP1"
        Me.uiAvrPP1.ShowCaption = False
        Me.uiAvrPP1.ShowPerUnitValues = True
        Me.uiAvrPP1.ShowRatedValues = True
        Me.uiAvrPP1.ShowUnits = True
        Me.uiAvrPP1.SimulatedData = False
        Me.uiAvrPP1.TabStop = False
        Me.uiAvrPP1.Units = "Volts"
        '
        'uiAvrHdr
        '
        resources.ApplyResources(Me.uiAvrHdr, "uiAvrHdr")
        Me.uiAvrHdr.Caption = "Caption"
        Me.uiAvrHdr.HideErrorBorders = False
        Me.uiAvrHdr.Name = "uiAvrHdr"
        Me.uiAvrHdr.ShowCaption = False
        Me.uiAvrHdr.ShowPerUnitValues = True
        Me.uiAvrHdr.ShowRatedValues = True
        Me.uiAvrHdr.ShowUnits = True
        Me.uiAvrHdr.SimulatedData = False
        Me.uiAvrHdr.TabStop = False
        Me.uiAvrHdr.Units = ""
        '
        'uiAVR_PP1_LED
        '
        resources.ApplyResources(Me.uiAVR_PP1_LED, "uiAVR_PP1_LED")
        Me.uiAVR_PP1_LED.Bit = 0
        Me.uiAVR_PP1_LED.DisableUpdates = False
        Me.uiAVR_PP1_LED.LEDState = 0
        Me.uiAVR_PP1_LED.LEDState1ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiAVR_PP1_LED.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiAVR_PP1_LED.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiAVR_PP1_LED.LEDState2ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiAVR_PP1_LED.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiAVR_PP1_LED.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiAVR_PP1_LED.LEDState3ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiAVR_PP1_LED.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiAVR_PP1_LED.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiAVR_PP1_LED.Name = "uiAVR_PP1_LED"
        Me.uiAVR_PP1_LED.ShowDescription = False
        '
        'uiAVR_PP2_LED
        '
        resources.ApplyResources(Me.uiAVR_PP2_LED, "uiAVR_PP2_LED")
        Me.uiAVR_PP2_LED.Bit = 0
        Me.uiAVR_PP2_LED.DisableUpdates = False
        Me.uiAVR_PP2_LED.LEDState = 0
        Me.uiAVR_PP2_LED.LEDState1ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiAVR_PP2_LED.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiAVR_PP2_LED.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiAVR_PP2_LED.LEDState2ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiAVR_PP2_LED.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiAVR_PP2_LED.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiAVR_PP2_LED.LEDState3ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiAVR_PP2_LED.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiAVR_PP2_LED.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiAVR_PP2_LED.Name = "uiAVR_PP2_LED"
        Me.uiAVR_PP2_LED.ShowDescription = False
        '
        'uiManualGroup
        '
        resources.ApplyResources(Me.uiManualGroup, "uiManualGroup")
        Me.uiManualGroup.Controls.Add(Me.uiManualModeMasterTable)
        Me.uiManualGroup.Name = "uiManualGroup"
        Me.uiManualGroup.TabStop = False
        '
        'uiManualModeMasterTable
        '
        resources.ApplyResources(Me.uiManualModeMasterTable, "uiManualModeMasterTable")
        Me.uiManualModeMasterTable.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.uiManualModeMasterTable.Controls.Add(Me.uiManualModeSetpointTable, 1, 0)
        Me.uiManualModeMasterTable.Name = "uiManualModeMasterTable"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiManualState, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiManualMode, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiManualState
        '
        resources.ApplyResources(Me.uiManualState, "uiManualState")
        Me.uiManualState.BackColor = System.Drawing.SystemColors.Control
        Me.uiManualState.HideErrorBorders = False
        Me.uiManualState.Name = "uiManualState"
        Me.uiManualState.SimulatedData = False
        Me.uiManualState.TabStop = False
        '
        'uiManualMode
        '
        resources.ApplyResources(Me.uiManualMode, "uiManualMode")
        Me.uiManualMode.Image = Nothing
        Me.uiManualMode.Name = "uiManualMode"
        Me.uiManualMode.SizeToContents = True
        '
        'uiManualModeSetpointTable
        '
        resources.ApplyResources(Me.uiManualModeSetpointTable, "uiManualModeSetpointTable")
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManAdjustSetpoint, 3, 0)
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManAdjSetPP2, 1, 2)
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManAdjSetPP1, 1, 1)
        Me.uiManualModeSetpointTable.Controls.Add(Me.FlowLayoutPanel3, 1, 0)
        Me.uiManualModeSetpointTable.Controls.Add(Me.Label4, 0, 2)
        Me.uiManualModeSetpointTable.Controls.Add(Me.Label3, 0, 0)
        Me.uiManualModeSetpointTable.Controls.Add(Me.Label5, 0, 1)
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManAdjustPP1, 3, 1)
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManAdjustPP2, 3, 2)
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManPP1_LED, 2, 1)
        Me.uiManualModeSetpointTable.Controls.Add(Me.uiManPP2_LED, 2, 2)
        Me.uiManualModeSetpointTable.Name = "uiManualModeSetpointTable"
        '
        'uiManAdjustSetpoint
        '
        resources.ApplyResources(Me.uiManAdjustSetpoint, "uiManAdjustSetpoint")
        Me.uiManAdjustSetpoint.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiManAdjustSetpoint.HideErrorBorders = False
        Me.uiManAdjustSetpoint.Name = "uiManAdjustSetpoint"
        Me.uiManAdjustSetpoint.ShowUnits = True
        Me.uiManAdjustSetpoint.SimulatedData = False
        Me.uiManAdjustSetpoint.TabStop = False
        '
        'uiManAdjSetPP2
        '
        resources.ApplyResources(Me.uiManAdjSetPP2, "uiManAdjSetPP2")
        Me.uiManAdjSetPP2.Image = Nothing
        Me.uiManAdjSetPP2.Name = "uiManAdjSetPP2"
        Me.uiManAdjSetPP2.SizeToContents = True
        '
        'uiManAdjSetPP1
        '
        resources.ApplyResources(Me.uiManAdjSetPP1, "uiManAdjSetPP1")
        Me.uiManAdjSetPP1.Image = Nothing
        Me.uiManAdjSetPP1.Name = "uiManAdjSetPP1"
        Me.uiManAdjSetPP1.SizeToContents = True
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiManAdjLower)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiManAdjRaise)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiManAdjLower
        '
        Me.uiManAdjLower.Image = My.Resources.Resources.Lower
        resources.ApplyResources(Me.uiManAdjLower, "uiManAdjLower")
        Me.uiManAdjLower.Name = "uiManAdjLower"
        Me.uiToolTip.SetToolTip(Me.uiManAdjLower, resources.GetString("uiManAdjLower.ToolTip"))
        Me.uiManAdjLower.UseVisualStyleBackColor = True
        '
        'uiManAdjRaise
        '
        Me.uiManAdjRaise.Image = My.Resources.Resources.Raise
        resources.ApplyResources(Me.uiManAdjRaise, "uiManAdjRaise")
        Me.uiManAdjRaise.Name = "uiManAdjRaise"
        Me.uiToolTip.SetToolTip(Me.uiManAdjRaise, resources.GetString("uiManAdjRaise.ToolTip"))
        Me.uiManAdjRaise.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'uiManAdjustPP1
        '
        resources.ApplyResources(Me.uiManAdjustPP1, "uiManAdjustPP1")
        Me.uiManAdjustPP1.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiManAdjustPP1.HideErrorBorders = False
        Me.uiManAdjustPP1.Name = "uiManAdjustPP1"
        Me.uiManAdjustPP1.ShowUnits = True
        Me.uiManAdjustPP1.SimulatedData = False
        Me.uiManAdjustPP1.TabStop = False
        '
        'uiManAdjustPP2
        '
        resources.ApplyResources(Me.uiManAdjustPP2, "uiManAdjustPP2")
        Me.uiManAdjustPP2.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiManAdjustPP2.HideErrorBorders = False
        Me.uiManAdjustPP2.Name = "uiManAdjustPP2"
        Me.uiManAdjustPP2.ShowUnits = True
        Me.uiManAdjustPP2.SimulatedData = False
        Me.uiManAdjustPP2.TabStop = False
        '
        'uiManPP1_LED
        '
        resources.ApplyResources(Me.uiManPP1_LED, "uiManPP1_LED")
        Me.uiManPP1_LED.Bit = 0
        Me.uiManPP1_LED.DisableUpdates = False
        Me.uiManPP1_LED.LEDState = 0
        Me.uiManPP1_LED.LEDState1ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiManPP1_LED.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiManPP1_LED.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiManPP1_LED.LEDState2ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiManPP1_LED.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiManPP1_LED.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiManPP1_LED.LEDState3ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiManPP1_LED.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiManPP1_LED.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiManPP1_LED.Name = "uiManPP1_LED"
        Me.uiManPP1_LED.ShowDescription = False
        '
        'uiManPP2_LED
        '
        resources.ApplyResources(Me.uiManPP2_LED, "uiManPP2_LED")
        Me.uiManPP2_LED.Bit = 0
        Me.uiManPP2_LED.DisableUpdates = False
        Me.uiManPP2_LED.LEDState = 0
        Me.uiManPP2_LED.LEDState1ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiManPP2_LED.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiManPP2_LED.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiManPP2_LED.LEDState2ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiManPP2_LED.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiManPP2_LED.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiManPP2_LED.LEDState3ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiManPP2_LED.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiManPP2_LED.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiManPP2_LED.Name = "uiManPP2_LED"
        Me.uiManPP2_LED.ShowDescription = False
        '
        'uiVarGroup
        '
        resources.ApplyResources(Me.uiVarGroup, "uiVarGroup")
        Me.uiVarGroup.Controls.Add(Me.uiVarModeMasterTable)
        Me.uiVarGroup.Name = "uiVarGroup"
        Me.uiVarGroup.TabStop = False
        '
        'uiVarModeMasterTable
        '
        resources.ApplyResources(Me.uiVarModeMasterTable, "uiVarModeMasterTable")
        Me.uiVarModeMasterTable.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.uiVarModeMasterTable.Controls.Add(Me.uiVarModeSetpointTable, 1, 0)
        Me.uiVarModeMasterTable.Name = "uiVarModeMasterTable"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.uiVarActiveState, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiVarEnabledState, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'uiVarActiveState
        '
        resources.ApplyResources(Me.uiVarActiveState, "uiVarActiveState")
        Me.uiVarActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiVarActiveState.HideErrorBorders = False
        Me.uiVarActiveState.Name = "uiVarActiveState"
        Me.uiVarActiveState.SimulatedData = False
        Me.uiVarActiveState.TabStop = False
        '
        'uiVarEnabledState
        '
        resources.ApplyResources(Me.uiVarEnabledState, "uiVarEnabledState")
        Me.uiVarEnabledState.BackColor = System.Drawing.SystemColors.Control
        Me.uiVarEnabledState.HideErrorBorders = False
        Me.uiVarEnabledState.Name = "uiVarEnabledState"
        Me.uiVarEnabledState.SimulatedData = False
        Me.uiVarEnabledState.TabStop = False
        '
        'uiVarModeSetpointTable
        '
        resources.ApplyResources(Me.uiVarModeSetpointTable, "uiVarModeSetpointTable")
        Me.uiVarModeSetpointTable.Controls.Add(Me.uiVarSetPP1, 1, 2)
        Me.uiVarModeSetpointTable.Controls.Add(Me.FlowLayoutPanel4, 1, 1)
        Me.uiVarModeSetpointTable.Controls.Add(Me.Label7, 0, 1)
        Me.uiVarModeSetpointTable.Controls.Add(Me.Label8, 0, 2)
        Me.uiVarModeSetpointTable.Controls.Add(Me.uiVarSetpoint, 3, 1)
        Me.uiVarModeSetpointTable.Controls.Add(Me.uiVarPP1, 3, 2)
        Me.uiVarModeSetpointTable.Controls.Add(Me.uiVarModeHdr, 3, 0)
        Me.uiVarModeSetpointTable.Controls.Add(Me.uiVarPP1_LED, 2, 2)
        Me.uiVarModeSetpointTable.Name = "uiVarModeSetpointTable"
        '
        'uiVarSetPP1
        '
        resources.ApplyResources(Me.uiVarSetPP1, "uiVarSetPP1")
        Me.uiVarSetPP1.Image = Nothing
        Me.uiVarSetPP1.Name = "uiVarSetPP1"
        Me.uiVarSetPP1.SizeToContents = True
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiVarLower)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiVarRaise)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiVarLower
        '
        Me.uiVarLower.Image = My.Resources.Resources.Lower
        resources.ApplyResources(Me.uiVarLower, "uiVarLower")
        Me.uiVarLower.Name = "uiVarLower"
        Me.uiToolTip.SetToolTip(Me.uiVarLower, resources.GetString("uiVarLower.ToolTip"))
        Me.uiVarLower.UseVisualStyleBackColor = True
        '
        'uiVarRaise
        '
        Me.uiVarRaise.Image = My.Resources.Resources.Raise
        resources.ApplyResources(Me.uiVarRaise, "uiVarRaise")
        Me.uiVarRaise.Name = "uiVarRaise"
        Me.uiToolTip.SetToolTip(Me.uiVarRaise, resources.GetString("uiVarRaise.ToolTip"))
        Me.uiVarRaise.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Name = "Label8"
        '
        'uiVarSetpoint
        '
        resources.ApplyResources(Me.uiVarSetpoint, "uiVarSetpoint")
        Me.uiVarSetpoint.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiVarSetpoint.Caption = "Caption"
        Me.uiVarSetpoint.HideErrorBorders = False
        Me.uiVarSetpoint.Name = "uiVarSetpoint"
        Me.uiVarSetpoint.ShowCaption = False
        Me.uiVarSetpoint.ShowPerUnitValues = True
        Me.uiVarSetpoint.ShowRatedValues = True
        Me.uiVarSetpoint.ShowUnits = True
        Me.uiVarSetpoint.SimulatedData = False
        Me.uiVarSetpoint.TabStop = False
        Me.uiVarSetpoint.Units = "Mvar"
        '
        'uiVarPP1
        '
        resources.ApplyResources(Me.uiVarPP1, "uiVarPP1")
        Me.uiVarPP1.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiVarPP1.Caption = "Caption"
        Me.uiVarPP1.HideErrorBorders = False
        Me.uiVarPP1.Name = "uiVarPP1"
        Me.uiVarPP1.ShowCaption = False
        Me.uiVarPP1.ShowPerUnitValues = True
        Me.uiVarPP1.ShowRatedValues = True
        Me.uiVarPP1.ShowUnits = True
        Me.uiVarPP1.SimulatedData = False
        Me.uiVarPP1.TabStop = False
        Me.uiVarPP1.Units = "Mvar"
        '
        'uiVarModeHdr
        '
        resources.ApplyResources(Me.uiVarModeHdr, "uiVarModeHdr")
        Me.uiVarModeHdr.Caption = "Caption"
        Me.uiVarModeHdr.HideErrorBorders = False
        Me.uiVarModeHdr.Name = "uiVarModeHdr"
        Me.uiVarModeHdr.ShowCaption = False
        Me.uiVarModeHdr.ShowPerUnitValues = True
        Me.uiVarModeHdr.ShowRatedValues = True
        Me.uiVarModeHdr.ShowUnits = True
        Me.uiVarModeHdr.SimulatedData = False
        Me.uiVarModeHdr.TabStop = False
        Me.uiVarModeHdr.Units = ""
        '
        'uiVarPP1_LED
        '
        resources.ApplyResources(Me.uiVarPP1_LED, "uiVarPP1_LED")
        Me.uiVarPP1_LED.Bit = 0
        Me.uiVarPP1_LED.DisableUpdates = False
        Me.uiVarPP1_LED.LEDState = 0
        Me.uiVarPP1_LED.LEDState1ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiVarPP1_LED.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiVarPP1_LED.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiVarPP1_LED.LEDState2ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiVarPP1_LED.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiVarPP1_LED.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiVarPP1_LED.LEDState3ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiVarPP1_LED.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiVarPP1_LED.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiVarPP1_LED.Name = "uiVarPP1_LED"
        Me.uiVarPP1_LED.ShowDescription = False
        '
        'uiPfGroup
        '
        resources.ApplyResources(Me.uiPfGroup, "uiPfGroup")
        Me.uiPfGroup.Controls.Add(Me.uiPFModeMasterTable)
        Me.FlowLayoutPanel7.SetFlowBreak(Me.uiPfGroup, True)
        Me.uiPfGroup.Name = "uiPfGroup"
        Me.uiPfGroup.TabStop = False
        '
        'uiPFModeMasterTable
        '
        resources.ApplyResources(Me.uiPFModeMasterTable, "uiPFModeMasterTable")
        Me.uiPFModeMasterTable.Controls.Add(Me.TableLayoutPanel4, 0, 0)
        Me.uiPFModeMasterTable.Controls.Add(Me.uiPFModeSetpointTable, 1, 0)
        Me.uiPFModeMasterTable.Name = "uiPFModeMasterTable"
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.uiPfActiveState, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.uiPfEnabledState, 0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'uiPfActiveState
        '
        resources.ApplyResources(Me.uiPfActiveState, "uiPfActiveState")
        Me.uiPfActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiPfActiveState.HideErrorBorders = False
        Me.uiPfActiveState.Name = "uiPfActiveState"
        Me.uiPfActiveState.SimulatedData = False
        Me.uiPfActiveState.TabStop = False
        '
        'uiPfEnabledState
        '
        resources.ApplyResources(Me.uiPfEnabledState, "uiPfEnabledState")
        Me.uiPfEnabledState.BackColor = System.Drawing.SystemColors.Control
        Me.uiPfEnabledState.HideErrorBorders = False
        Me.uiPfEnabledState.Name = "uiPfEnabledState"
        Me.uiPfEnabledState.SimulatedData = False
        Me.uiPfEnabledState.TabStop = False
        '
        'uiPFModeSetpointTable
        '
        resources.ApplyResources(Me.uiPFModeSetpointTable, "uiPFModeSetpointTable")
        Me.uiPFModeSetpointTable.Controls.Add(Me.uiPfSetpoint, 3, 1)
        Me.uiPFModeSetpointTable.Controls.Add(Me.uiPfSetPP1, 1, 2)
        Me.uiPFModeSetpointTable.Controls.Add(Me.FlowLayoutPanel5, 1, 1)
        Me.uiPFModeSetpointTable.Controls.Add(Me.Label6, 0, 1)
        Me.uiPFModeSetpointTable.Controls.Add(Me.Label9, 0, 2)
        Me.uiPFModeSetpointTable.Controls.Add(Me.uiPfPP1, 3, 2)
        Me.uiPFModeSetpointTable.Controls.Add(Me.uiPfPP1_LED, 2, 2)
        Me.uiPFModeSetpointTable.Name = "uiPFModeSetpointTable"
        '
        'uiPfSetpoint
        '
        resources.ApplyResources(Me.uiPfSetpoint, "uiPfSetpoint")
        Me.uiPfSetpoint.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiPfSetpoint.HideErrorBorders = False
        Me.uiPfSetpoint.Name = "uiPfSetpoint"
        Me.uiPfSetpoint.ShowUnits = True
        Me.uiPfSetpoint.SimulatedData = False
        Me.uiPfSetpoint.TabStop = False
        '
        'uiPfSetPP1
        '
        resources.ApplyResources(Me.uiPfSetPP1, "uiPfSetPP1")
        Me.uiPfSetPP1.Image = Nothing
        Me.uiPfSetPP1.Name = "uiPfSetPP1"
        Me.uiPfSetPP1.SizeToContents = True
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiPfLower)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiPfRaise)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiPfLower
        '
        Me.uiPfLower.Image = My.Resources.Resources.Lower
        resources.ApplyResources(Me.uiPfLower, "uiPfLower")
        Me.uiPfLower.Name = "uiPfLower"
        Me.uiToolTip.SetToolTip(Me.uiPfLower, resources.GetString("uiPfLower.ToolTip"))
        Me.uiPfLower.UseVisualStyleBackColor = True
        '
        'uiPfRaise
        '
        Me.uiPfRaise.Image = My.Resources.Resources.Raise
        resources.ApplyResources(Me.uiPfRaise, "uiPfRaise")
        Me.uiPfRaise.Name = "uiPfRaise"
        Me.uiToolTip.SetToolTip(Me.uiPfRaise, resources.GetString("uiPfRaise.ToolTip"))
        Me.uiPfRaise.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Name = "Label9"
        '
        'uiPfPP1
        '
        resources.ApplyResources(Me.uiPfPP1, "uiPfPP1")
        Me.uiPfPP1.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiPfPP1.HideErrorBorders = False
        Me.uiPfPP1.Name = "uiPfPP1"
        Me.uiPfPP1.ShowUnits = True
        Me.uiPfPP1.SimulatedData = False
        Me.uiPfPP1.TabStop = False
        '
        'uiPfPP1_LED
        '
        resources.ApplyResources(Me.uiPfPP1_LED, "uiPfPP1_LED")
        Me.uiPfPP1_LED.Bit = 0
        Me.uiPfPP1_LED.DisableUpdates = False
        Me.uiPfPP1_LED.LEDState = 0
        Me.uiPfPP1_LED.LEDState1ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiPfPP1_LED.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiPfPP1_LED.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiPfPP1_LED.LEDState2ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiPfPP1_LED.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiPfPP1_LED.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiPfPP1_LED.LEDState3ColorScheme = CType(0, Global.Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme)
        Me.uiPfPP1_LED.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiPfPP1_LED.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiPfPP1_LED.Name = "uiPfPP1_LED"
        Me.uiPfPP1_LED.ShowDescription = False
        '
        'uiNullBalanceGroup
        '
        resources.ApplyResources(Me.uiNullBalanceGroup, "uiNullBalanceGroup")
        Me.uiNullBalanceGroup.Controls.Add(Me.FlowLayoutPanel11)
        Me.uiNullBalanceGroup.Name = "uiNullBalanceGroup"
        Me.uiNullBalanceGroup.TabStop = False
        '
        'FlowLayoutPanel11
        '
        resources.ApplyResources(Me.FlowLayoutPanel11, "FlowLayoutPanel11")
        Me.FlowLayoutPanel11.Controls.Add(Me.uiNullBalanceActiveState)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        '
        'uiNullBalanceActiveState
        '
        resources.ApplyResources(Me.uiNullBalanceActiveState, "uiNullBalanceActiveState")
        Me.uiNullBalanceActiveState.BackColor = System.Drawing.SystemColors.Control
        Me.uiNullBalanceActiveState.HideErrorBorders = False
        Me.uiNullBalanceActiveState.Name = "uiNullBalanceActiveState"
        Me.uiNullBalanceActiveState.SimulatedData = False
        Me.uiNullBalanceActiveState.TabStop = False
        '
        'uiBreakerGroup
        '
        resources.ApplyResources(Me.uiBreakerGroup, "uiBreakerGroup")
        Me.uiBreakerGroup.Controls.Add(Me.TableLayoutPanel5)
        Me.uiBreakerGroup.Name = "uiBreakerGroup"
        Me.uiBreakerGroup.TabStop = False
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.ui52GState, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.ui41AStatus, 0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'ui52GState
        '
        resources.ApplyResources(Me.ui52GState, "ui52GState")
        Me.ui52GState.BackColor = System.Drawing.SystemColors.Control
        Me.ui52GState.HideErrorBorders = False
        Me.ui52GState.Name = "ui52GState"
        Me.ui52GState.SimulatedData = False
        Me.ui52GState.TabStop = False
        '
        'ui41AStatus
        '
        resources.ApplyResources(Me.ui41AStatus, "ui41AStatus")
        Me.ui41AStatus.BackColor = System.Drawing.SystemColors.Control
        Me.ui41AStatus.HideErrorBorders = False
        Me.ui41AStatus.Name = "ui41AStatus"
        Me.ui41AStatus.SimulatedData = False
        Me.ui41AStatus.TabStop = False
        '
        'uiLocalStatusGroup
        '
        resources.ApplyResources(Me.uiLocalStatusGroup, "uiLocalStatusGroup")
        Me.uiLocalStatusGroup.Controls.Add(Me.TableLayoutPanel6)
        Me.uiLocalStatusGroup.Name = "uiLocalStatusGroup"
        Me.uiLocalStatusGroup.TabStop = False
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.uiRemoteState, 1, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.uiLocalState, 0, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'uiRemoteState
        '
        resources.ApplyResources(Me.uiRemoteState, "uiRemoteState")
        Me.uiRemoteState.BackColor = System.Drawing.SystemColors.Control
        Me.uiRemoteState.HideErrorBorders = False
        Me.uiRemoteState.Name = "uiRemoteState"
        Me.uiRemoteState.SimulatedData = False
        Me.uiRemoteState.TabStop = False
        '
        'uiLocalState
        '
        resources.ApplyResources(Me.uiLocalState, "uiLocalState")
        Me.uiLocalState.BackColor = System.Drawing.SystemColors.Control
        Me.uiLocalState.HideErrorBorders = False
        Me.uiLocalState.Name = "uiLocalState"
        Me.uiLocalState.SimulatedData = False
        Me.uiLocalState.TabStop = False
        '
        'uiFlowTop
        '
        Me.uiFlowTop.Controls.Add(Me.uiStart)
        Me.uiFlowTop.Controls.Add(Me.uiStop)
        resources.ApplyResources(Me.uiFlowTop, "uiFlowTop")
        Me.uiFlowTop.Name = "uiFlowTop"
        '
        'uiStart
        '
        resources.ApplyResources(Me.uiStart, "uiStart")
        Me.uiStart.Name = "uiStart"
        Me.uiStart.UseVisualStyleBackColor = True
        '
        'uiStop
        '
        resources.ApplyResources(Me.uiStop, "uiStop")
        Me.uiStop.Name = "uiStop"
        Me.uiStop.UseVisualStyleBackColor = True
        '
        'uiClearAlarms
        '
        resources.ApplyResources(Me.uiClearAlarms, "uiClearAlarms")
        Me.uiClearAlarms.Image = Nothing
        Me.uiClearAlarms.Name = "uiClearAlarms"
        Me.uiClearAlarms.SizeToContents = True
        '
        'uiClearTrips
        '
        resources.ApplyResources(Me.uiClearTrips, "uiClearTrips")
        Me.uiClearTrips.Image = Nothing
        Me.uiClearTrips.Name = "uiClearTrips"
        Me.uiClearTrips.SizeToContents = True
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.uiFlowTop, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.FlowLayoutPanel6, 1, 0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Controls.Add(Me.Label11)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiClearAlarms)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiClearTrips)
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAutoGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiManualGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiVarGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiPfGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiBreakerGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiLocalStatusGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAlarmGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiPssGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiVoltMatchGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAutoSyncGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiSimulationGroup)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiNullBalanceGroup)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'ControlPanelView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.FlowLayoutPanel7)
        Me.Controls.Add(Me.TableLayoutPanel7)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ControlPanelView"
        Me.uiAlarmGroup.ResumeLayout(False)
        Me.uiAlarmGroup.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.uiVoltMatchGroup.ResumeLayout(False)
        Me.uiVoltMatchGroup.PerformLayout()
        Me.uiVoltMatchAlarmTable.ResumeLayout(False)
        Me.uiVoltMatchAlarmTable.PerformLayout()
        Me.uiAutoSyncGroup.ResumeLayout(False)
        Me.uiAutoSyncGroup.PerformLayout()
        Me.uiAutoSyncAlarmTable.ResumeLayout(False)
        Me.uiAutoSyncAlarmTable.PerformLayout()
        Me.uiPssGroup.ResumeLayout(False)
        Me.uiPssGroup.PerformLayout()
        Me.uiPSSAlarmTable.ResumeLayout(False)
        Me.uiPSSAlarmTable.PerformLayout()
        Me.uiSimulationGroup.ResumeLayout(False)
        Me.uiSimulationGroup.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.uiAutoGroup.ResumeLayout(False)
        Me.uiAutoGroup.PerformLayout()
        Me.uiAutoModeMasterTable.ResumeLayout(False)
        Me.uiAutoModeMasterTable.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiAutoModeSetpointTable.ResumeLayout(False)
        Me.uiAutoModeSetpointTable.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.uiManualGroup.ResumeLayout(False)
        Me.uiManualGroup.PerformLayout()
        Me.uiManualModeMasterTable.ResumeLayout(False)
        Me.uiManualModeMasterTable.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.uiManualModeSetpointTable.ResumeLayout(False)
        Me.uiManualModeSetpointTable.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.uiVarGroup.ResumeLayout(False)
        Me.uiVarGroup.PerformLayout()
        Me.uiVarModeMasterTable.ResumeLayout(False)
        Me.uiVarModeMasterTable.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.uiVarModeSetpointTable.ResumeLayout(False)
        Me.uiVarModeSetpointTable.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.uiPfGroup.ResumeLayout(False)
        Me.uiPfGroup.PerformLayout()
        Me.uiPFModeMasterTable.ResumeLayout(False)
        Me.uiPFModeMasterTable.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.uiPFModeSetpointTable.ResumeLayout(False)
        Me.uiPFModeSetpointTable.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.uiNullBalanceGroup.ResumeLayout(False)
        Me.uiNullBalanceGroup.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.uiBreakerGroup.ResumeLayout(False)
        Me.uiBreakerGroup.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.uiLocalStatusGroup.ResumeLayout(False)
        Me.uiLocalStatusGroup.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.uiFlowTop.ResumeLayout(False)
        Me.uiFlowTop.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiAutoSyncActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiAutoSyncEnabledState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiVoltMatchCompleteState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiVoltMatchEnabledState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiSimActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiPssActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiPssEnabledState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiNullBalanceActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiAlarmGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiVoltMatchGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiAutoSyncGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiPssGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiSimulationGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiAutoMode As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiAutoState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiManualMode As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiManualState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiVarActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiVarEnabledState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiPfActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiPfEnabledState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiAutoGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiManualGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiVarGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiPfGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiAutoModeSetpointTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiAvrSetpoint As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiAvrSetPP1 As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiAvrPP1 As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents uiAvrSetPP2 As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiAvrPP2 As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Private WithEvents uiNullBalanceGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiManualModeSetpointTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents uiManAdjSetPP1 As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents uiManAdjSetPP2 As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiVarModeSetpointTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents uiVarSetPP1 As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiVarPP1 As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents uiVarSetpoint As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Private WithEvents uiPFModeSetpointTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents uiPfSetPP1 As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiAutoModeMasterTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiManualModeMasterTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiPFModeMasterTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiVoltMatchAlarmTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiAutoSyncAlarmTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiPSSAlarmTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel10 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel11 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiVarModeMasterTable As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiPfSetpoint As Basler.BESTCOMSPro.MainLibrary.EZMeterValue
    Private WithEvents uiPfPP1 As Basler.BESTCOMSPro.MainLibrary.EZMeterValue
    Private WithEvents uiFlowTop As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiStop As System.Windows.Forms.Button
    Private WithEvents uiStart As System.Windows.Forms.Button
    Private WithEvents uiBreakerGroup As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents ui52GState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents ui41AStatus As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiLocalStatusGroup As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiRemoteState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Private WithEvents uiPfLower As System.Windows.Forms.Button
    Private WithEvents uiAvrLower As System.Windows.Forms.Button
    Private WithEvents uiAvrRaise As System.Windows.Forms.Button
    Private WithEvents uiManAdjLower As System.Windows.Forms.Button
    Private WithEvents uiManAdjRaise As System.Windows.Forms.Button
    Private WithEvents uiVarLower As System.Windows.Forms.Button
    Private WithEvents uiVarRaise As System.Windows.Forms.Button
    Private WithEvents uiPfRaise As System.Windows.Forms.Button
    Private WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Private WithEvents uiClearAlarms As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiClearTrips As Basler.BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents uiManAdjustSetpoint As Basler.BESTCOMSPro.MainLibrary.EZMeterValue
    Private WithEvents uiManAdjustPP1 As Basler.BESTCOMSPro.MainLibrary.EZMeterValue
    Private WithEvents uiManAdjustPP2 As Basler.BESTCOMSPro.MainLibrary.EZMeterValue
    Private WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiAlarmActiveState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Friend WithEvents uiLocalState As Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
    Friend WithEvents uiAvrHdr As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Friend WithEvents uiVarModeHdr As Basler.BESTCOMSPro.MainLibrary.EZMeterTextTriColumn
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiAVR_PP2_LED As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiAVR_PP1_LED As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiManPP1_LED As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiManPP2_LED As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiVarPP1_LED As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiPfPP1_LED As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
End Class
