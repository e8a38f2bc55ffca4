<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BridgeStatusView
    Inherits MainLibrary.BaseMeterView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BridgeStatusView))
        Me.uiRunningState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiReadyState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiSkipFireActive = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiAlarmState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiLinkLossState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiFanLossState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiCoolingLossState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiCSConductingState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiCSAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiNumBridgesOn = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn()
        Me.uiMaxSCRTemp = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.uiHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.uiOnCommand = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOffCommand = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiResetCommand = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiCurrentBalEnabled = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiTempBalEnabled = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal()
        Me.uiNumBridgeEnabled = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn()
        Me.uiNumBridgeRequired = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn()
        Me.uiFirePattern = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn()
        Me.uiTempBalanceSetpoint = New Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiRunningState
        '
        resources.ApplyResources(Me.uiRunningState, "uiRunningState")
        Me.uiRunningState.BackColor = System.Drawing.SystemColors.Control
        Me.uiRunningState.HideErrorBorders = False
        Me.uiRunningState.LEDRangeText = "True,Green;False,Grey"
        Me.uiRunningState.Name = "uiRunningState"
        Me.uiRunningState.SimulatedData = False
        Me.uiRunningState.TabStop = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRunningState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiReadyState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSkipFireActive)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiAlarmState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiLinkLossState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiFanLossState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCoolingLossState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCSConductingState)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCSAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiNumBridgesOn)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiMaxSCRTemp)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiReadyState
        '
        resources.ApplyResources(Me.uiReadyState, "uiReadyState")
        Me.uiReadyState.BackColor = System.Drawing.SystemColors.Control
        Me.uiReadyState.HideErrorBorders = False
        Me.uiReadyState.LEDRangeText = "True,Green;False,Grey"
        Me.uiReadyState.Name = "uiReadyState"
        Me.uiReadyState.SimulatedData = False
        Me.uiReadyState.TabStop = False
        '
        'uiSkipFireActive
        '
        resources.ApplyResources(Me.uiSkipFireActive, "uiSkipFireActive")
        Me.uiSkipFireActive.BackColor = System.Drawing.SystemColors.Control
        Me.uiSkipFireActive.HideErrorBorders = False
        Me.uiSkipFireActive.LEDRangeText = "True,Green;False,Grey"
        Me.uiSkipFireActive.Name = "uiSkipFireActive"
        Me.uiSkipFireActive.SimulatedData = False
        Me.uiSkipFireActive.TabStop = False
        '
        'uiAlarmState
        '
        resources.ApplyResources(Me.uiAlarmState, "uiAlarmState")
        Me.uiAlarmState.BackColor = System.Drawing.SystemColors.Control
        Me.uiAlarmState.HideErrorBorders = False
        Me.uiAlarmState.LEDRangeText = "True,Red;False,Grey"
        Me.uiAlarmState.Name = "uiAlarmState"
        Me.uiAlarmState.SimulatedData = False
        Me.uiAlarmState.TabStop = False
        '
        'uiLinkLossState
        '
        resources.ApplyResources(Me.uiLinkLossState, "uiLinkLossState")
        Me.uiLinkLossState.BackColor = System.Drawing.SystemColors.Control
        Me.uiLinkLossState.HideErrorBorders = False
        Me.uiLinkLossState.LEDRangeText = "True,Red;False,Grey"
        Me.uiLinkLossState.Name = "uiLinkLossState"
        Me.uiLinkLossState.SimulatedData = False
        Me.uiLinkLossState.TabStop = False
        '
        'uiFanLossState
        '
        resources.ApplyResources(Me.uiFanLossState, "uiFanLossState")
        Me.uiFanLossState.BackColor = System.Drawing.SystemColors.Control
        Me.uiFanLossState.HideErrorBorders = False
        Me.uiFanLossState.LEDRangeText = "True,Red;False,Grey"
        Me.uiFanLossState.Name = "uiFanLossState"
        Me.uiFanLossState.SimulatedData = False
        Me.uiFanLossState.TabStop = False
        '
        'uiCoolingLossState
        '
        resources.ApplyResources(Me.uiCoolingLossState, "uiCoolingLossState")
        Me.uiCoolingLossState.BackColor = System.Drawing.SystemColors.Control
        Me.uiCoolingLossState.HideErrorBorders = False
        Me.uiCoolingLossState.LEDRangeText = "True,Red;False,Grey"
        Me.uiCoolingLossState.Name = "uiCoolingLossState"
        Me.uiCoolingLossState.SimulatedData = False
        Me.uiCoolingLossState.TabStop = False
        '
        'uiCSConductingState
        '
        resources.ApplyResources(Me.uiCSConductingState, "uiCSConductingState")
        Me.uiCSConductingState.BackColor = System.Drawing.SystemColors.Control
        Me.uiCSConductingState.HideErrorBorders = False
        Me.uiCSConductingState.LEDRangeText = "True,Green;False,Grey"
        Me.uiCSConductingState.Name = "uiCSConductingState"
        Me.uiCSConductingState.SimulatedData = False
        Me.uiCSConductingState.TabStop = False
        '
        'uiCSAlarm
        '
        resources.ApplyResources(Me.uiCSAlarm, "uiCSAlarm")
        Me.uiCSAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCSAlarm.HideErrorBorders = False
        Me.uiCSAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCSAlarm.Name = "uiCSAlarm"
        Me.uiCSAlarm.SimulatedData = False
        Me.uiCSAlarm.TabStop = False
        '
        'uiNumBridgesOn
        '
        resources.ApplyResources(Me.uiNumBridgesOn, "uiNumBridgesOn")
        Me.uiNumBridgesOn.HideErrorBorders = False
        Me.uiNumBridgesOn.Name = "uiNumBridgesOn"
        Me.uiNumBridgesOn.ShowCaption = True
        Me.uiNumBridgesOn.SimulatedData = False
        Me.uiNumBridgesOn.TabStop = False
        '
        'uiMaxSCRTemp
        '
        resources.ApplyResources(Me.uiMaxSCRTemp, "uiMaxSCRTemp")
        Me.uiMaxSCRTemp.HideErrorBorders = False
        Me.uiMaxSCRTemp.Name = "uiMaxSCRTemp"
        Me.uiMaxSCRTemp.ShowCaption = True
        Me.uiMaxSCRTemp.SimulatedData = False
        Me.uiMaxSCRTemp.TabStop = False
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiHelp})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 1
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelp)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Id = 0
        Me.uiHelp.Name = "uiHelp"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'uiOnCommand
        '
        resources.ApplyResources(Me.uiOnCommand, "uiOnCommand")
        Me.uiOnCommand.BackColor = System.Drawing.SystemColors.Control
        Me.uiOnCommand.HideErrorBorders = False
        Me.uiOnCommand.LEDRangeText = "True,Green;False,Grey"
        Me.uiOnCommand.Name = "uiOnCommand"
        Me.uiOnCommand.SimulatedData = False
        Me.uiOnCommand.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiOnCommand)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiOffCommand)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiResetCommand)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiCurrentBalEnabled)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiTempBalEnabled)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiNumBridgeEnabled)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiNumBridgeRequired)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFirePattern)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiTempBalanceSetpoint)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiOffCommand
        '
        resources.ApplyResources(Me.uiOffCommand, "uiOffCommand")
        Me.uiOffCommand.BackColor = System.Drawing.SystemColors.Control
        Me.uiOffCommand.HideErrorBorders = False
        Me.uiOffCommand.LEDRangeText = "True,Green;False,Grey"
        Me.uiOffCommand.Name = "uiOffCommand"
        Me.uiOffCommand.SimulatedData = False
        Me.uiOffCommand.TabStop = False
        '
        'uiResetCommand
        '
        resources.ApplyResources(Me.uiResetCommand, "uiResetCommand")
        Me.uiResetCommand.BackColor = System.Drawing.SystemColors.Control
        Me.uiResetCommand.HideErrorBorders = False
        Me.uiResetCommand.LEDRangeText = "True,Green;False,Grey"
        Me.uiResetCommand.Name = "uiResetCommand"
        Me.uiResetCommand.SimulatedData = False
        Me.uiResetCommand.TabStop = False
        '
        'uiCurrentBalEnabled
        '
        resources.ApplyResources(Me.uiCurrentBalEnabled, "uiCurrentBalEnabled")
        Me.uiCurrentBalEnabled.BackColor = System.Drawing.SystemColors.Control
        Me.uiCurrentBalEnabled.HideErrorBorders = False
        Me.uiCurrentBalEnabled.LEDRangeText = "True,Green;False,Grey"
        Me.uiCurrentBalEnabled.Name = "uiCurrentBalEnabled"
        Me.uiCurrentBalEnabled.SimulatedData = False
        Me.uiCurrentBalEnabled.TabStop = False
        '
        'uiTempBalEnabled
        '
        resources.ApplyResources(Me.uiTempBalEnabled, "uiTempBalEnabled")
        Me.uiTempBalEnabled.BackColor = System.Drawing.SystemColors.Control
        Me.uiTempBalEnabled.HideErrorBorders = False
        Me.uiTempBalEnabled.LEDRangeText = "True,Green;False,Grey"
        Me.uiTempBalEnabled.Name = "uiTempBalEnabled"
        Me.uiTempBalEnabled.SimulatedData = False
        Me.uiTempBalEnabled.TabStop = False
        '
        'uiNumBridgeEnabled
        '
        resources.ApplyResources(Me.uiNumBridgeEnabled, "uiNumBridgeEnabled")
        Me.uiNumBridgeEnabled.HideErrorBorders = False
        Me.uiNumBridgeEnabled.Name = "uiNumBridgeEnabled"
        Me.uiNumBridgeEnabled.ShowCaption = True
        Me.uiNumBridgeEnabled.SimulatedData = False
        Me.uiNumBridgeEnabled.TabStop = False
        '
        'uiNumBridgeRequired
        '
        resources.ApplyResources(Me.uiNumBridgeRequired, "uiNumBridgeRequired")
        Me.uiNumBridgeRequired.HideErrorBorders = False
        Me.uiNumBridgeRequired.Name = "uiNumBridgeRequired"
        Me.uiNumBridgeRequired.ShowCaption = True
        Me.uiNumBridgeRequired.SimulatedData = False
        Me.uiNumBridgeRequired.TabStop = False
        '
        'uiFirePattern
        '
        resources.ApplyResources(Me.uiFirePattern, "uiFirePattern")
        Me.uiFirePattern.HideErrorBorders = False
        Me.uiFirePattern.Name = "uiFirePattern"
        Me.uiFirePattern.ShowCaption = True
        Me.uiFirePattern.SimulatedData = False
        Me.uiFirePattern.TabStop = False
        '
        'uiTempBalanceSetpoint
        '
        resources.ApplyResources(Me.uiTempBalanceSetpoint, "uiTempBalanceSetpoint")
        Me.uiTempBalanceSetpoint.HideErrorBorders = False
        Me.uiTempBalanceSetpoint.Name = "uiTempBalanceSetpoint"
        Me.uiTempBalanceSetpoint.ShowCaption = True
        Me.uiTempBalanceSetpoint.SimulatedData = False
        Me.uiTempBalanceSetpoint.TabStop = False
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'BridgeStatusView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "BridgeStatusView"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiRunningState As MainLibrary.EZMeterLEDNormal
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiAlarmState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiReadyState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiLinkLossState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiFanLossState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiCoolingLossState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiSkipFireActive As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiCSConductingState As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiCSAlarm As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiMaxSCRTemp As MainLibrary.EZMeterTextUniColumn
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar2 As DevExpress.XtraBars.Bar
    Private WithEvents uiHelp As DevExpress.XtraBars.BarButtonItem
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiOnCommand As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiOffCommand As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiResetCommand As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiCurrentBalEnabled As MainLibrary.EZMeterLEDNormal
    Private WithEvents uiTempBalEnabled As MainLibrary.EZMeterLEDNormal
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents uiNumBridgesOn As Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn
    Private WithEvents uiNumBridgeEnabled As Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn
    Private WithEvents uiNumBridgeRequired As Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn
    Private WithEvents uiFirePattern As Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn
    Private WithEvents uiTempBalanceSetpoint As Basler.BESTCOMSPro.MainLibrary.EZMeterTextUniColumn
End Class
