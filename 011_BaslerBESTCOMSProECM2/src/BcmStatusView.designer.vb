Partial Class BcmStatusView
    Inherits MainLibrary.BaseMeterView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BcmStatusView))
        Me.uiNotExecutingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiRunningState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiExecutingState = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiActiveAlarms = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiActiveTrips = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiTripReceived = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRunEnabled = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiDigin1State = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiDigin2State = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiDigin3State = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiDigin4State = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiApTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiAnTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiBpTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiBnTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiCpTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiCnTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiAmbientTemp = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiApCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiAnCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiBpCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiBnCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiCpCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiCnCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiPositiveCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.uiNegativeCurrent = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiTrippedAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAcStuckClosedAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAcStuckOpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiDcStuckClosedAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiDcStuckOpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCurrentNotZeroAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiPosCurrentNotZeroAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiNegCurrentNotZeroAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBadSSAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiLinkLossAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCoolingLossAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiFanLossAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAmbientOverTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiFV1RangeAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiFV2RangeAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiFV3RangeAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiFV4RangeAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiApDisabledAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAnDisabledAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiApConductingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAnConductingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiApHighTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAnHighTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiApLowTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiAnLowTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCsAFailAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiLineFuseAAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiBpDisabledAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBnDisabledAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBpConductingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBnConductingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBpHighTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBnHighTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBpLowTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBnLowTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCsBFailAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiLineFuseBAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiCpDisabledAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCnDisabledAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCpConductingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCnConductingAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCpHighTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCnHighTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCpLowTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCnLowTempAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiCsCFailAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiLineFuseCAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiXferMainFanAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiMainFanStuckOffAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiMainFanStuckOnAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiXferBackupFanAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBackupFanStuckOffAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiBackupFanStuckOnAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiRtd1OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd1ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd2OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd2ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd3OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd3ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd4OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd4ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd5OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd5ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd6OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd6ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd7OpenAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.uiRtd7ShortAlarm = New Basler.BESTCOMSPro.MainLibrary.EZMeterLEDNormal
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.uiHelp = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiNotExecutingAlarm
        '
        resources.ApplyResources(Me.uiNotExecutingAlarm, "uiNotExecutingAlarm")
        Me.uiNotExecutingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiNotExecutingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiNotExecutingAlarm.HideErrorBorders = True
        Me.uiNotExecutingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiNotExecutingAlarm.Name = "uiNotExecutingAlarm"
        Me.uiNotExecutingAlarm.ObjDefsKey = "BCM00"
        Me.uiNotExecutingAlarm.ObjDefsSubKey = "BLKS_NOT_EXCUTING"
        Me.uiNotExecutingAlarm.SimulatedData = False
        Me.uiNotExecutingAlarm.TabStop = False
        Me.uiNotExecutingAlarm.Tag = "BLKS_NOT_EXECUTING"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox7)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox8)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox9)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox3)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel10)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiRunningState)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiExecutingState)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiActiveAlarms)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiActiveTrips)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiTripReceived)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiRunEnabled)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiDigin1State)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiDigin2State)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiDigin3State)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiDigin4State)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiApTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiAnTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiBpTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiBnTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiCpTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiCnTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiAmbientTemp)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiApCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiAnCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiBpCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiBnCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiCpCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiCnCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiPositiveCurrent)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiNegativeCurrent)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiRunningState
        '
        resources.ApplyResources(Me.uiRunningState, "uiRunningState")
        Me.uiRunningState.BackColor = System.Drawing.SystemColors.Control
        Me.uiRunningState.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRunningState.HideErrorBorders = True
        Me.uiRunningState.LEDRangeText = "True,Green;False,Grey"
        Me.uiRunningState.Name = "uiRunningState"
        Me.uiRunningState.ObjDefsKey = "BCM00"
        Me.uiRunningState.ObjDefsSubKey = "BRG_RUN_FB"
        Me.uiRunningState.SimulatedData = False
        Me.uiRunningState.TabStop = False
        Me.uiRunningState.Tag = "BRG_RUN_FB"
        '
        'uiExecutingState
        '
        resources.ApplyResources(Me.uiExecutingState, "uiExecutingState")
        Me.uiExecutingState.BackColor = System.Drawing.SystemColors.Control
        Me.uiExecutingState.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiExecutingState.HideErrorBorders = True
        Me.uiExecutingState.LEDRangeText = "True,Green;False,Grey"
        Me.uiExecutingState.Name = "uiExecutingState"
        Me.uiExecutingState.ObjDefsKey = "BCM00"
        Me.uiExecutingState.ObjDefsSubKey = "IN_EXECUTE_STATE"
        Me.uiExecutingState.SimulatedData = False
        Me.uiExecutingState.TabStop = False
        Me.uiExecutingState.Tag = "IN_EXECUTE_STATE"
        '
        'uiActiveAlarms
        '
        resources.ApplyResources(Me.uiActiveAlarms, "uiActiveAlarms")
        Me.uiActiveAlarms.BackColor = System.Drawing.SystemColors.Control
        Me.uiActiveAlarms.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiActiveAlarms.HideErrorBorders = True
        Me.uiActiveAlarms.LEDRangeText = "True,Red;False,Grey"
        Me.uiActiveAlarms.Name = "uiActiveAlarms"
        Me.uiActiveAlarms.ObjDefsKey = "BCM00"
        Me.uiActiveAlarms.ObjDefsSubKey = "BRG_ALM_FB"
        Me.uiActiveAlarms.SimulatedData = False
        Me.uiActiveAlarms.TabStop = False
        Me.uiActiveAlarms.Tag = "BRG_ALM_FB"
        '
        'uiActiveTrips
        '
        resources.ApplyResources(Me.uiActiveTrips, "uiActiveTrips")
        Me.uiActiveTrips.BackColor = System.Drawing.SystemColors.Control
        Me.uiActiveTrips.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiActiveTrips.HideErrorBorders = True
        Me.uiActiveTrips.LEDRangeText = "True,Red;False,Grey"
        Me.uiActiveTrips.Name = "uiActiveTrips"
        Me.uiActiveTrips.ObjDefsKey = "BCM00"
        Me.uiActiveTrips.ObjDefsSubKey = "BRG_TRP_FB"
        Me.uiActiveTrips.SimulatedData = False
        Me.uiActiveTrips.TabStop = False
        Me.uiActiveTrips.Tag = "BRG_TRP_FCB"
        '
        'uiTripReceived
        '
        resources.ApplyResources(Me.uiTripReceived, "uiTripReceived")
        Me.uiTripReceived.BackColor = System.Drawing.SystemColors.Control
        Me.uiTripReceived.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiTripReceived.HideErrorBorders = True
        Me.uiTripReceived.LEDRangeText = "True,Green;False,Grey"
        Me.uiTripReceived.Name = "uiTripReceived"
        Me.uiTripReceived.ObjDefsKey = "BCM00"
        Me.uiTripReceived.ObjDefsSubKey = "BRG_TRP_REQ_FB"
        Me.uiTripReceived.SimulatedData = False
        Me.uiTripReceived.TabStop = False
        Me.uiTripReceived.Tag = "BRG_TRP_REQ_FB"
        '
        'uiRunEnabled
        '
        resources.ApplyResources(Me.uiRunEnabled, "uiRunEnabled")
        Me.uiRunEnabled.BackColor = System.Drawing.SystemColors.Control
        Me.uiRunEnabled.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRunEnabled.HideErrorBorders = True
        Me.uiRunEnabled.LEDRangeText = "True,Green;False,Grey"
        Me.uiRunEnabled.Name = "uiRunEnabled"
        Me.uiRunEnabled.ObjDefsKey = "BCM00"
        Me.uiRunEnabled.ObjDefsSubKey = "BRG_RUN_ENABLED"
        Me.uiRunEnabled.SimulatedData = False
        Me.uiRunEnabled.TabStop = False
        Me.uiRunEnabled.Tag = "BRG_RUN_ENABLED"
        '
        'uiDigin1State
        '
        resources.ApplyResources(Me.uiDigin1State, "uiDigin1State")
        Me.uiDigin1State.BackColor = System.Drawing.SystemColors.Control
        Me.uiDigin1State.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiDigin1State.HideErrorBorders = True
        Me.uiDigin1State.LEDRangeText = "True,Green;False,Grey"
        Me.uiDigin1State.Name = "uiDigin1State"
        Me.uiDigin1State.ObjDefsKey = "BCM00"
        Me.uiDigin1State.ObjDefsSubKey = "DIGIN_IN1_FB"
        Me.uiDigin1State.SimulatedData = False
        Me.uiDigin1State.TabStop = False
        Me.uiDigin1State.Tag = "DIGIN_IN1_FB"
        '
        'uiDigin2State
        '
        resources.ApplyResources(Me.uiDigin2State, "uiDigin2State")
        Me.uiDigin2State.BackColor = System.Drawing.SystemColors.Control
        Me.uiDigin2State.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiDigin2State.HideErrorBorders = True
        Me.uiDigin2State.LEDRangeText = "True,Green;False,Grey"
        Me.uiDigin2State.Name = "uiDigin2State"
        Me.uiDigin2State.ObjDefsKey = "BCM00"
        Me.uiDigin2State.ObjDefsSubKey = "DIGIN_IN2_FB"
        Me.uiDigin2State.SimulatedData = False
        Me.uiDigin2State.TabStop = False
        Me.uiDigin2State.Tag = "DIGIN_IN2_FB"
        '
        'uiDigin3State
        '
        resources.ApplyResources(Me.uiDigin3State, "uiDigin3State")
        Me.uiDigin3State.BackColor = System.Drawing.SystemColors.Control
        Me.uiDigin3State.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiDigin3State.HideErrorBorders = True
        Me.uiDigin3State.LEDRangeText = "True,Green;False,Grey"
        Me.uiDigin3State.Name = "uiDigin3State"
        Me.uiDigin3State.ObjDefsKey = "BCM00"
        Me.uiDigin3State.ObjDefsSubKey = "DIGIN_IN3_FB"
        Me.uiDigin3State.SimulatedData = False
        Me.uiDigin3State.TabStop = False
        Me.uiDigin3State.Tag = "DIGIN_IN3_FB"
        '
        'uiDigin4State
        '
        resources.ApplyResources(Me.uiDigin4State, "uiDigin4State")
        Me.uiDigin4State.BackColor = System.Drawing.SystemColors.Control
        Me.uiDigin4State.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiDigin4State.HideErrorBorders = True
        Me.uiDigin4State.LEDRangeText = "True,Green;False,Grey"
        Me.uiDigin4State.Name = "uiDigin4State"
        Me.uiDigin4State.ObjDefsKey = "BCM00"
        Me.uiDigin4State.ObjDefsSubKey = "DIGIN_IN4_FB"
        Me.uiDigin4State.SimulatedData = False
        Me.uiDigin4State.TabStop = False
        Me.uiDigin4State.Tag = "DIGIN_IN4_FB"
        '
        'uiApTemp
        '
        resources.ApplyResources(Me.uiApTemp, "uiApTemp")
        Me.uiApTemp.DisplayRangesCollection = Nothing
        Me.uiApTemp.Name = "uiApTemp"
        Me.uiApTemp.ObjDefsKey = "BCM00"
        Me.uiApTemp.ObjDefsSubKey = "SCRAP_DEGREES"
        Me.uiApTemp.Strings = Nothing
        Me.uiApTemp.Tag = "SCRAP_DEGREES"
        Me.uiApTemp.Units = "C"
        Me.uiApTemp.UseDescription = True
        Me.uiApTemp.Value = "0.0"
        Me.uiApTemp.ValueLength = 75
        '
        'uiAnTemp
        '
        resources.ApplyResources(Me.uiAnTemp, "uiAnTemp")
        Me.uiAnTemp.DisplayRangesCollection = Nothing
        Me.uiAnTemp.Name = "uiAnTemp"
        Me.uiAnTemp.ObjDefsKey = "BCM00"
        Me.uiAnTemp.ObjDefsSubKey = "SCRAN_DEGREES"
        Me.uiAnTemp.Strings = Nothing
        Me.uiAnTemp.Tag = "SCRAN_DEGREES"
        Me.uiAnTemp.Units = "C"
        Me.uiAnTemp.UseDescription = True
        Me.uiAnTemp.Value = "0.0"
        Me.uiAnTemp.ValueLength = 75
        '
        'uiBpTemp
        '
        resources.ApplyResources(Me.uiBpTemp, "uiBpTemp")
        Me.uiBpTemp.DisplayRangesCollection = Nothing
        Me.uiBpTemp.Name = "uiBpTemp"
        Me.uiBpTemp.ObjDefsKey = "BCM00"
        Me.uiBpTemp.ObjDefsSubKey = "SCRBP_DEGREES"
        Me.uiBpTemp.Strings = Nothing
        Me.uiBpTemp.Tag = "SCRBP_DEGREES"
        Me.uiBpTemp.Units = "C"
        Me.uiBpTemp.UseDescription = True
        Me.uiBpTemp.Value = "0.0"
        Me.uiBpTemp.ValueLength = 75
        '
        'uiBnTemp
        '
        resources.ApplyResources(Me.uiBnTemp, "uiBnTemp")
        Me.uiBnTemp.DisplayRangesCollection = Nothing
        Me.uiBnTemp.Name = "uiBnTemp"
        Me.uiBnTemp.ObjDefsKey = "BCM00"
        Me.uiBnTemp.ObjDefsSubKey = "SCRBN_DEGREES"
        Me.uiBnTemp.Strings = Nothing
        Me.uiBnTemp.Tag = "SCRBN_DEGREES"
        Me.uiBnTemp.Units = "C"
        Me.uiBnTemp.UseDescription = True
        Me.uiBnTemp.Value = "0.0"
        Me.uiBnTemp.ValueLength = 75
        '
        'uiCpTemp
        '
        resources.ApplyResources(Me.uiCpTemp, "uiCpTemp")
        Me.uiCpTemp.DisplayRangesCollection = Nothing
        Me.uiCpTemp.Name = "uiCpTemp"
        Me.uiCpTemp.ObjDefsKey = "BCM00"
        Me.uiCpTemp.ObjDefsSubKey = "SCRCP_DEGREES"
        Me.uiCpTemp.Strings = Nothing
        Me.uiCpTemp.Tag = "SCRCP_DEGREES"
        Me.uiCpTemp.Units = "C"
        Me.uiCpTemp.UseDescription = True
        Me.uiCpTemp.Value = "0.0"
        Me.uiCpTemp.ValueLength = 75
        '
        'uiCnTemp
        '
        resources.ApplyResources(Me.uiCnTemp, "uiCnTemp")
        Me.uiCnTemp.DisplayRangesCollection = Nothing
        Me.uiCnTemp.Name = "uiCnTemp"
        Me.uiCnTemp.ObjDefsKey = "BCM00"
        Me.uiCnTemp.ObjDefsSubKey = "SCRCN_DEGREES"
        Me.uiCnTemp.Strings = Nothing
        Me.uiCnTemp.Tag = "SCRCN_DEGREES"
        Me.uiCnTemp.Units = "C"
        Me.uiCnTemp.UseDescription = True
        Me.uiCnTemp.Value = "0.0"
        Me.uiCnTemp.ValueLength = 75
        '
        'uiAmbientTemp
        '
        resources.ApplyResources(Me.uiAmbientTemp, "uiAmbientTemp")
        Me.uiAmbientTemp.DisplayRangesCollection = Nothing
        Me.uiAmbientTemp.Name = "uiAmbientTemp"
        Me.uiAmbientTemp.ObjDefsKey = "BCM00"
        Me.uiAmbientTemp.ObjDefsSubKey = "AIR_DEGREES"
        Me.uiAmbientTemp.Strings = Nothing
        Me.uiAmbientTemp.Tag = "AIR_DEGREES"
        Me.uiAmbientTemp.Units = "C"
        Me.uiAmbientTemp.UseDescription = True
        Me.uiAmbientTemp.Value = "0.0"
        Me.uiAmbientTemp.ValueLength = 75
        '
        'uiApCurrent
        '
        resources.ApplyResources(Me.uiApCurrent, "uiApCurrent")
        Me.uiApCurrent.DisplayRangesCollection = Nothing
        Me.uiApCurrent.Name = "uiApCurrent"
        Me.uiApCurrent.ObjDefsKey = "BCM00"
        Me.uiApCurrent.ObjDefsSubKey = "SCRAP_CURRENT"
        Me.uiApCurrent.Strings = Nothing
        Me.uiApCurrent.Tag = "SCRAP_CURRENT"
        Me.uiApCurrent.Units = "pu"
        Me.uiApCurrent.UseDescription = True
        Me.uiApCurrent.Value = "0.0"
        Me.uiApCurrent.ValueLength = 75
        '
        'uiAnCurrent
        '
        resources.ApplyResources(Me.uiAnCurrent, "uiAnCurrent")
        Me.uiAnCurrent.DisplayRangesCollection = Nothing
        Me.uiAnCurrent.Name = "uiAnCurrent"
        Me.uiAnCurrent.ObjDefsKey = "BCM00"
        Me.uiAnCurrent.ObjDefsSubKey = "SCRAN_CURRENT"
        Me.uiAnCurrent.Strings = Nothing
        Me.uiAnCurrent.Tag = "SCRAN_CURRENT"
        Me.uiAnCurrent.Units = "pu"
        Me.uiAnCurrent.UseDescription = True
        Me.uiAnCurrent.Value = "0.0"
        Me.uiAnCurrent.ValueLength = 75
        '
        'uiBpCurrent
        '
        resources.ApplyResources(Me.uiBpCurrent, "uiBpCurrent")
        Me.uiBpCurrent.DisplayRangesCollection = Nothing
        Me.uiBpCurrent.Name = "uiBpCurrent"
        Me.uiBpCurrent.ObjDefsKey = "BCM00"
        Me.uiBpCurrent.ObjDefsSubKey = "SCRBP_CURRENT"
        Me.uiBpCurrent.Strings = Nothing
        Me.uiBpCurrent.Tag = "SCRBP_CURRENT"
        Me.uiBpCurrent.Units = "pu"
        Me.uiBpCurrent.UseDescription = True
        Me.uiBpCurrent.Value = "0.0"
        Me.uiBpCurrent.ValueLength = 75
        '
        'uiBnCurrent
        '
        resources.ApplyResources(Me.uiBnCurrent, "uiBnCurrent")
        Me.uiBnCurrent.DisplayRangesCollection = Nothing
        Me.uiBnCurrent.Name = "uiBnCurrent"
        Me.uiBnCurrent.ObjDefsKey = "BCM00"
        Me.uiBnCurrent.ObjDefsSubKey = "SCRBN_CURRENT"
        Me.uiBnCurrent.Strings = Nothing
        Me.uiBnCurrent.Tag = "SCRBN_CURRENT"
        Me.uiBnCurrent.Units = "pu"
        Me.uiBnCurrent.UseDescription = True
        Me.uiBnCurrent.Value = "0.0"
        Me.uiBnCurrent.ValueLength = 75
        '
        'uiCpCurrent
        '
        resources.ApplyResources(Me.uiCpCurrent, "uiCpCurrent")
        Me.uiCpCurrent.DisplayRangesCollection = Nothing
        Me.uiCpCurrent.Name = "uiCpCurrent"
        Me.uiCpCurrent.ObjDefsKey = "BCM00"
        Me.uiCpCurrent.ObjDefsSubKey = "SCRCP_CURRENT"
        Me.uiCpCurrent.Strings = Nothing
        Me.uiCpCurrent.Tag = "SCRCP_CURRENT"
        Me.uiCpCurrent.Units = "pu"
        Me.uiCpCurrent.UseDescription = True
        Me.uiCpCurrent.Value = "0.0"
        Me.uiCpCurrent.ValueLength = 75
        '
        'uiCnCurrent
        '
        resources.ApplyResources(Me.uiCnCurrent, "uiCnCurrent")
        Me.uiCnCurrent.DisplayRangesCollection = Nothing
        Me.uiCnCurrent.Name = "uiCnCurrent"
        Me.uiCnCurrent.ObjDefsKey = "BCM00"
        Me.uiCnCurrent.ObjDefsSubKey = "SCRCN_CURRENT"
        Me.uiCnCurrent.Strings = Nothing
        Me.uiCnCurrent.Tag = "SCRCN_CURRENT"
        Me.uiCnCurrent.Units = "pu"
        Me.uiCnCurrent.UseDescription = True
        Me.uiCnCurrent.Value = "0.0"
        Me.uiCnCurrent.ValueLength = 75
        '
        'uiPositiveCurrent
        '
        resources.ApplyResources(Me.uiPositiveCurrent, "uiPositiveCurrent")
        Me.uiPositiveCurrent.DisplayRangesCollection = Nothing
        Me.uiPositiveCurrent.Name = "uiPositiveCurrent"
        Me.uiPositiveCurrent.ObjDefsKey = "BCM00"
        Me.uiPositiveCurrent.ObjDefsSubKey = "BRG_POS_CURRENT"
        Me.uiPositiveCurrent.Strings = Nothing
        Me.uiPositiveCurrent.Tag = "BRG_POS_CURRENT"
        Me.uiPositiveCurrent.Units = "pu"
        Me.uiPositiveCurrent.UseDescription = True
        Me.uiPositiveCurrent.Value = "0.0"
        Me.uiPositiveCurrent.ValueLength = 75
        '
        'uiNegativeCurrent
        '
        resources.ApplyResources(Me.uiNegativeCurrent, "uiNegativeCurrent")
        Me.uiNegativeCurrent.DisplayRangesCollection = Nothing
        Me.uiNegativeCurrent.Name = "uiNegativeCurrent"
        Me.uiNegativeCurrent.ObjDefsKey = "BCM00"
        Me.uiNegativeCurrent.ObjDefsSubKey = "BRG_NEG_CURRENT"
        Me.uiNegativeCurrent.Strings = Nothing
        Me.uiNegativeCurrent.Tag = "BRG_NEG_CURRENT"
        Me.uiNegativeCurrent.Units = "pu"
        Me.uiNegativeCurrent.UseDescription = True
        Me.uiNegativeCurrent.Value = "0.0"
        Me.uiNegativeCurrent.ValueLength = 75
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiTrippedAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiNotExecutingAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiAcStuckClosedAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiAcStuckOpenAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiDcStuckClosedAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiDcStuckOpenAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiCurrentNotZeroAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiPosCurrentNotZeroAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiNegCurrentNotZeroAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiBadSSAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLinkLossAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiCoolingLossAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFanLossAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiAmbientOverTempAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFV1RangeAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFV2RangeAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFV3RangeAlarm)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFV4RangeAlarm)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiTrippedAlarm
        '
        resources.ApplyResources(Me.uiTrippedAlarm, "uiTrippedAlarm")
        Me.uiTrippedAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiTrippedAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiTrippedAlarm.HideErrorBorders = True
        Me.uiTrippedAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiTrippedAlarm.Name = "uiTrippedAlarm"
        Me.uiTrippedAlarm.ObjDefsKey = "BCM00"
        Me.uiTrippedAlarm.ObjDefsSubKey = "ALM_BRG_TRP_RQ_FB"
        Me.uiTrippedAlarm.SimulatedData = False
        Me.uiTrippedAlarm.TabStop = False
        Me.uiTrippedAlarm.Tag = "ALM_BRG_TRP_RQ_FB"
        '
        'uiAcStuckClosedAlarm
        '
        resources.ApplyResources(Me.uiAcStuckClosedAlarm, "uiAcStuckClosedAlarm")
        Me.uiAcStuckClosedAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAcStuckClosedAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAcStuckClosedAlarm.HideErrorBorders = True
        Me.uiAcStuckClosedAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAcStuckClosedAlarm.Name = "uiAcStuckClosedAlarm"
        Me.uiAcStuckClosedAlarm.ObjDefsKey = "BCM00"
        Me.uiAcStuckClosedAlarm.ObjDefsSubKey = "AC_STUCK_CLOSED"
        Me.uiAcStuckClosedAlarm.SimulatedData = False
        Me.uiAcStuckClosedAlarm.TabStop = False
        Me.uiAcStuckClosedAlarm.Tag = "AC_STUCK_CLOSED"
        '
        'uiAcStuckOpenAlarm
        '
        resources.ApplyResources(Me.uiAcStuckOpenAlarm, "uiAcStuckOpenAlarm")
        Me.uiAcStuckOpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAcStuckOpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAcStuckOpenAlarm.HideErrorBorders = True
        Me.uiAcStuckOpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAcStuckOpenAlarm.Name = "uiAcStuckOpenAlarm"
        Me.uiAcStuckOpenAlarm.ObjDefsKey = "BCM00"
        Me.uiAcStuckOpenAlarm.ObjDefsSubKey = "AC_STUCK_OPEN"
        Me.uiAcStuckOpenAlarm.SimulatedData = False
        Me.uiAcStuckOpenAlarm.TabStop = False
        Me.uiAcStuckOpenAlarm.Tag = "AC_STUCK_OPEN"
        '
        'uiDcStuckClosedAlarm
        '
        resources.ApplyResources(Me.uiDcStuckClosedAlarm, "uiDcStuckClosedAlarm")
        Me.uiDcStuckClosedAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiDcStuckClosedAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiDcStuckClosedAlarm.HideErrorBorders = True
        Me.uiDcStuckClosedAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiDcStuckClosedAlarm.Name = "uiDcStuckClosedAlarm"
        Me.uiDcStuckClosedAlarm.ObjDefsKey = "BCM00"
        Me.uiDcStuckClosedAlarm.ObjDefsSubKey = "DC_STUCK_CLOSED"
        Me.uiDcStuckClosedAlarm.SimulatedData = False
        Me.uiDcStuckClosedAlarm.TabStop = False
        Me.uiDcStuckClosedAlarm.Tag = "DC_STUCK_CLOSED"
        '
        'uiDcStuckOpenAlarm
        '
        resources.ApplyResources(Me.uiDcStuckOpenAlarm, "uiDcStuckOpenAlarm")
        Me.uiDcStuckOpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiDcStuckOpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiDcStuckOpenAlarm.HideErrorBorders = True
        Me.uiDcStuckOpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiDcStuckOpenAlarm.Name = "uiDcStuckOpenAlarm"
        Me.uiDcStuckOpenAlarm.ObjDefsKey = "BCM00"
        Me.uiDcStuckOpenAlarm.ObjDefsSubKey = "DC_STUCK_OPEN"
        Me.uiDcStuckOpenAlarm.SimulatedData = False
        Me.uiDcStuckOpenAlarm.TabStop = False
        Me.uiDcStuckOpenAlarm.Tag = "DC_STUCK_OPEN"
        '
        'uiCurrentNotZeroAlarm
        '
        resources.ApplyResources(Me.uiCurrentNotZeroAlarm, "uiCurrentNotZeroAlarm")
        Me.uiCurrentNotZeroAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCurrentNotZeroAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCurrentNotZeroAlarm.HideErrorBorders = True
        Me.uiCurrentNotZeroAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCurrentNotZeroAlarm.Name = "uiCurrentNotZeroAlarm"
        Me.uiCurrentNotZeroAlarm.ObjDefsKey = "BCM00"
        Me.uiCurrentNotZeroAlarm.ObjDefsSubKey = "IBR_NOT_ZERO"
        Me.uiCurrentNotZeroAlarm.SimulatedData = False
        Me.uiCurrentNotZeroAlarm.TabStop = False
        Me.uiCurrentNotZeroAlarm.Tag = "IBR_NOT_ZERO"
        '
        'uiPosCurrentNotZeroAlarm
        '
        resources.ApplyResources(Me.uiPosCurrentNotZeroAlarm, "uiPosCurrentNotZeroAlarm")
        Me.uiPosCurrentNotZeroAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiPosCurrentNotZeroAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiPosCurrentNotZeroAlarm.HideErrorBorders = True
        Me.uiPosCurrentNotZeroAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiPosCurrentNotZeroAlarm.Name = "uiPosCurrentNotZeroAlarm"
        Me.uiPosCurrentNotZeroAlarm.ObjDefsKey = "BCM00"
        Me.uiPosCurrentNotZeroAlarm.ObjDefsSubKey = "IP_NOT_ZERO"
        Me.uiPosCurrentNotZeroAlarm.SimulatedData = False
        Me.uiPosCurrentNotZeroAlarm.TabStop = False
        Me.uiPosCurrentNotZeroAlarm.Tag = "IP_NOT_ZERO"
        '
        'uiNegCurrentNotZeroAlarm
        '
        resources.ApplyResources(Me.uiNegCurrentNotZeroAlarm, "uiNegCurrentNotZeroAlarm")
        Me.uiNegCurrentNotZeroAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiNegCurrentNotZeroAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiNegCurrentNotZeroAlarm.HideErrorBorders = True
        Me.uiNegCurrentNotZeroAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiNegCurrentNotZeroAlarm.Name = "uiNegCurrentNotZeroAlarm"
        Me.uiNegCurrentNotZeroAlarm.ObjDefsKey = "BCM00"
        Me.uiNegCurrentNotZeroAlarm.ObjDefsSubKey = "IN_NOT_ZERO"
        Me.uiNegCurrentNotZeroAlarm.SimulatedData = False
        Me.uiNegCurrentNotZeroAlarm.TabStop = False
        Me.uiNegCurrentNotZeroAlarm.Tag = "IN_NOT_ZERO"
        '
        'uiBadSSAlarm
        '
        resources.ApplyResources(Me.uiBadSSAlarm, "uiBadSSAlarm")
        Me.uiBadSSAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBadSSAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBadSSAlarm.HideErrorBorders = True
        Me.uiBadSSAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBadSSAlarm.Name = "uiBadSSAlarm"
        Me.uiBadSSAlarm.ObjDefsKey = "BCM00"
        Me.uiBadSSAlarm.ObjDefsSubKey = "BAD_SS"
        Me.uiBadSSAlarm.SimulatedData = False
        Me.uiBadSSAlarm.TabStop = False
        Me.uiBadSSAlarm.Tag = "BAD_SS"
        '
        'uiLinkLossAlarm
        '
        resources.ApplyResources(Me.uiLinkLossAlarm, "uiLinkLossAlarm")
        Me.uiLinkLossAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiLinkLossAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiLinkLossAlarm.HideErrorBorders = True
        Me.uiLinkLossAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiLinkLossAlarm.Name = "uiLinkLossAlarm"
        Me.uiLinkLossAlarm.ObjDefsKey = "BCM00"
        Me.uiLinkLossAlarm.ObjDefsSubKey = "BRG_LINK_ALARM"
        Me.uiLinkLossAlarm.SimulatedData = False
        Me.uiLinkLossAlarm.TabStop = False
        Me.uiLinkLossAlarm.Tag = "BRG_LINK_ALARM"
        '
        'uiCoolingLossAlarm
        '
        resources.ApplyResources(Me.uiCoolingLossAlarm, "uiCoolingLossAlarm")
        Me.uiCoolingLossAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCoolingLossAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCoolingLossAlarm.HideErrorBorders = True
        Me.uiCoolingLossAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCoolingLossAlarm.Name = "uiCoolingLossAlarm"
        Me.uiCoolingLossAlarm.ObjDefsKey = "BCM00"
        Me.uiCoolingLossAlarm.ObjDefsSubKey = "NO_COOLING"
        Me.uiCoolingLossAlarm.SimulatedData = False
        Me.uiCoolingLossAlarm.TabStop = False
        Me.uiCoolingLossAlarm.Tag = "NO_COOLING"
        '
        'uiFanLossAlarm
        '
        resources.ApplyResources(Me.uiFanLossAlarm, "uiFanLossAlarm")
        Me.uiFanLossAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiFanLossAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiFanLossAlarm.HideErrorBorders = True
        Me.uiFanLossAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiFanLossAlarm.Name = "uiFanLossAlarm"
        Me.uiFanLossAlarm.ObjDefsKey = "BCM00"
        Me.uiFanLossAlarm.ObjDefsSubKey = "FAN_FB_ALM"
        Me.uiFanLossAlarm.SimulatedData = False
        Me.uiFanLossAlarm.TabStop = False
        Me.uiFanLossAlarm.Tag = "FAN_FB_ALM"
        '
        'uiAmbientOverTempAlarm
        '
        resources.ApplyResources(Me.uiAmbientOverTempAlarm, "uiAmbientOverTempAlarm")
        Me.uiAmbientOverTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAmbientOverTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAmbientOverTempAlarm.HideErrorBorders = True
        Me.uiAmbientOverTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAmbientOverTempAlarm.Name = "uiAmbientOverTempAlarm"
        Me.uiAmbientOverTempAlarm.ObjDefsKey = "BCM00"
        Me.uiAmbientOverTempAlarm.ObjDefsSubKey = "AIRTHI"
        Me.uiAmbientOverTempAlarm.SimulatedData = False
        Me.uiAmbientOverTempAlarm.TabStop = False
        Me.uiAmbientOverTempAlarm.Tag = "AIRTHI"
        '
        'uiFV1RangeAlarm
        '
        resources.ApplyResources(Me.uiFV1RangeAlarm, "uiFV1RangeAlarm")
        Me.uiFV1RangeAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiFV1RangeAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiFV1RangeAlarm.HideErrorBorders = True
        Me.uiFV1RangeAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiFV1RangeAlarm.Name = "uiFV1RangeAlarm"
        Me.uiFV1RangeAlarm.ObjDefsKey = "BCM00"
        Me.uiFV1RangeAlarm.ObjDefsSubKey = "VCO_FV1"
        Me.uiFV1RangeAlarm.SimulatedData = False
        Me.uiFV1RangeAlarm.TabStop = False
        Me.uiFV1RangeAlarm.Tag = "VCO_FV1"
        '
        'uiFV2RangeAlarm
        '
        resources.ApplyResources(Me.uiFV2RangeAlarm, "uiFV2RangeAlarm")
        Me.uiFV2RangeAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiFV2RangeAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiFV2RangeAlarm.HideErrorBorders = True
        Me.uiFV2RangeAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiFV2RangeAlarm.Name = "uiFV2RangeAlarm"
        Me.uiFV2RangeAlarm.ObjDefsKey = "BCM00"
        Me.uiFV2RangeAlarm.ObjDefsSubKey = "VCO_FV2"
        Me.uiFV2RangeAlarm.SimulatedData = False
        Me.uiFV2RangeAlarm.TabStop = False
        Me.uiFV2RangeAlarm.Tag = "VCO_FV2"
        '
        'uiFV3RangeAlarm
        '
        resources.ApplyResources(Me.uiFV3RangeAlarm, "uiFV3RangeAlarm")
        Me.uiFV3RangeAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiFV3RangeAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiFV3RangeAlarm.HideErrorBorders = True
        Me.uiFV3RangeAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiFV3RangeAlarm.Name = "uiFV3RangeAlarm"
        Me.uiFV3RangeAlarm.ObjDefsKey = "BCM00"
        Me.uiFV3RangeAlarm.ObjDefsSubKey = "VCO_FV3"
        Me.uiFV3RangeAlarm.SimulatedData = False
        Me.uiFV3RangeAlarm.TabStop = False
        Me.uiFV3RangeAlarm.Tag = "VCO_FV3"
        '
        'uiFV4RangeAlarm
        '
        resources.ApplyResources(Me.uiFV4RangeAlarm, "uiFV4RangeAlarm")
        Me.uiFV4RangeAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiFV4RangeAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiFV4RangeAlarm.HideErrorBorders = True
        Me.uiFV4RangeAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiFV4RangeAlarm.Name = "uiFV4RangeAlarm"
        Me.uiFV4RangeAlarm.ObjDefsKey = "BCM00"
        Me.uiFV4RangeAlarm.ObjDefsSubKey = "VCO_FV4"
        Me.uiFV4RangeAlarm.SimulatedData = False
        Me.uiFV4RangeAlarm.TabStop = False
        Me.uiFV4RangeAlarm.Tag = "VCO_FV4"
        '
        'GroupBox7
        '
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Controls.Add(Me.FlowLayoutPanel7)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiApDisabledAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAnDisabledAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiApConductingAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAnConductingAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiApHighTempAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAnHighTempAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiApLowTempAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiAnLowTempAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiCsAFailAlarm)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiLineFuseAAlarm)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiApDisabledAlarm
        '
        resources.ApplyResources(Me.uiApDisabledAlarm, "uiApDisabledAlarm")
        Me.uiApDisabledAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiApDisabledAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiApDisabledAlarm.HideErrorBorders = True
        Me.uiApDisabledAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiApDisabledAlarm.Name = "uiApDisabledAlarm"
        Me.uiApDisabledAlarm.ObjDefsKey = "BCM00"
        Me.uiApDisabledAlarm.ObjDefsSubKey = "SCRAP"
        Me.uiApDisabledAlarm.SimulatedData = False
        Me.uiApDisabledAlarm.TabStop = False
        Me.uiApDisabledAlarm.Tag = "SCRAP"
        '
        'uiAnDisabledAlarm
        '
        resources.ApplyResources(Me.uiAnDisabledAlarm, "uiAnDisabledAlarm")
        Me.uiAnDisabledAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAnDisabledAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAnDisabledAlarm.HideErrorBorders = True
        Me.uiAnDisabledAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAnDisabledAlarm.Name = "uiAnDisabledAlarm"
        Me.uiAnDisabledAlarm.ObjDefsKey = "BCM00"
        Me.uiAnDisabledAlarm.ObjDefsSubKey = "SCRAN"
        Me.uiAnDisabledAlarm.SimulatedData = False
        Me.uiAnDisabledAlarm.TabStop = False
        Me.uiAnDisabledAlarm.Tag = "SCRAN"
        '
        'uiApConductingAlarm
        '
        resources.ApplyResources(Me.uiApConductingAlarm, "uiApConductingAlarm")
        Me.uiApConductingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiApConductingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiApConductingAlarm.HideErrorBorders = True
        Me.uiApConductingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiApConductingAlarm.Name = "uiApConductingAlarm"
        Me.uiApConductingAlarm.ObjDefsKey = "BCM00"
        Me.uiApConductingAlarm.ObjDefsSubKey = "CSAP"
        Me.uiApConductingAlarm.SimulatedData = False
        Me.uiApConductingAlarm.TabStop = False
        Me.uiApConductingAlarm.Tag = "CSAP"
        '
        'uiAnConductingAlarm
        '
        resources.ApplyResources(Me.uiAnConductingAlarm, "uiAnConductingAlarm")
        Me.uiAnConductingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAnConductingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAnConductingAlarm.HideErrorBorders = True
        Me.uiAnConductingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAnConductingAlarm.Name = "uiAnConductingAlarm"
        Me.uiAnConductingAlarm.ObjDefsKey = "BCM00"
        Me.uiAnConductingAlarm.ObjDefsSubKey = "CSAN"
        Me.uiAnConductingAlarm.SimulatedData = False
        Me.uiAnConductingAlarm.TabStop = False
        Me.uiAnConductingAlarm.Tag = "CSAN"
        '
        'uiApHighTempAlarm
        '
        resources.ApplyResources(Me.uiApHighTempAlarm, "uiApHighTempAlarm")
        Me.uiApHighTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiApHighTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiApHighTempAlarm.HideErrorBorders = True
        Me.uiApHighTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiApHighTempAlarm.Name = "uiApHighTempAlarm"
        Me.uiApHighTempAlarm.ObjDefsKey = "BCM00"
        Me.uiApHighTempAlarm.ObjDefsSubKey = "SCRAP_HTEMP"
        Me.uiApHighTempAlarm.SimulatedData = False
        Me.uiApHighTempAlarm.TabStop = False
        Me.uiApHighTempAlarm.Tag = "SCRAP_HTEMP"
        '
        'uiAnHighTempAlarm
        '
        resources.ApplyResources(Me.uiAnHighTempAlarm, "uiAnHighTempAlarm")
        Me.uiAnHighTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAnHighTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAnHighTempAlarm.HideErrorBorders = True
        Me.uiAnHighTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAnHighTempAlarm.Name = "uiAnHighTempAlarm"
        Me.uiAnHighTempAlarm.ObjDefsKey = "BCM00"
        Me.uiAnHighTempAlarm.ObjDefsSubKey = "SCRAN_HTEMP"
        Me.uiAnHighTempAlarm.SimulatedData = False
        Me.uiAnHighTempAlarm.TabStop = False
        Me.uiAnHighTempAlarm.Tag = "SCRAN_HTEMP"
        '
        'uiApLowTempAlarm
        '
        resources.ApplyResources(Me.uiApLowTempAlarm, "uiApLowTempAlarm")
        Me.uiApLowTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiApLowTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiApLowTempAlarm.HideErrorBorders = True
        Me.uiApLowTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiApLowTempAlarm.Name = "uiApLowTempAlarm"
        Me.uiApLowTempAlarm.ObjDefsKey = "BCM00"
        Me.uiApLowTempAlarm.ObjDefsSubKey = "SCRAP_LTEMP"
        Me.uiApLowTempAlarm.SimulatedData = False
        Me.uiApLowTempAlarm.TabStop = False
        Me.uiApLowTempAlarm.Tag = "SCRAP_LTEMP"
        '
        'uiAnLowTempAlarm
        '
        resources.ApplyResources(Me.uiAnLowTempAlarm, "uiAnLowTempAlarm")
        Me.uiAnLowTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiAnLowTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiAnLowTempAlarm.HideErrorBorders = True
        Me.uiAnLowTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiAnLowTempAlarm.Name = "uiAnLowTempAlarm"
        Me.uiAnLowTempAlarm.ObjDefsKey = "BCM00"
        Me.uiAnLowTempAlarm.ObjDefsSubKey = "SCRAN_LTEMP"
        Me.uiAnLowTempAlarm.SimulatedData = False
        Me.uiAnLowTempAlarm.TabStop = False
        Me.uiAnLowTempAlarm.Tag = "SCRAN_LTEMP"
        '
        'uiCsAFailAlarm
        '
        resources.ApplyResources(Me.uiCsAFailAlarm, "uiCsAFailAlarm")
        Me.uiCsAFailAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCsAFailAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCsAFailAlarm.HideErrorBorders = True
        Me.uiCsAFailAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCsAFailAlarm.Name = "uiCsAFailAlarm"
        Me.uiCsAFailAlarm.ObjDefsKey = "BCM00"
        Me.uiCsAFailAlarm.ObjDefsSubKey = "CSLINEA"
        Me.uiCsAFailAlarm.SimulatedData = False
        Me.uiCsAFailAlarm.TabStop = False
        Me.uiCsAFailAlarm.Tag = "CSLINEA"
        '
        'uiLineFuseAAlarm
        '
        resources.ApplyResources(Me.uiLineFuseAAlarm, "uiLineFuseAAlarm")
        Me.uiLineFuseAAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiLineFuseAAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiLineFuseAAlarm.HideErrorBorders = True
        Me.uiLineFuseAAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiLineFuseAAlarm.Name = "uiLineFuseAAlarm"
        Me.uiLineFuseAAlarm.ObjDefsKey = "BCM00"
        Me.uiLineFuseAAlarm.ObjDefsSubKey = "FUSE_LA"
        Me.uiLineFuseAAlarm.SimulatedData = False
        Me.uiLineFuseAAlarm.TabStop = False
        Me.uiLineFuseAAlarm.Tag = "FUSE_LA"
        '
        'GroupBox8
        '
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Controls.Add(Me.FlowLayoutPanel8)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBpDisabledAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBnDisabledAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBpConductingAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBnConductingAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBpHighTempAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBnHighTempAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBpLowTempAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiBnLowTempAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiCsBFailAlarm)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiLineFuseBAlarm)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiBpDisabledAlarm
        '
        resources.ApplyResources(Me.uiBpDisabledAlarm, "uiBpDisabledAlarm")
        Me.uiBpDisabledAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBpDisabledAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBpDisabledAlarm.HideErrorBorders = True
        Me.uiBpDisabledAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBpDisabledAlarm.Name = "uiBpDisabledAlarm"
        Me.uiBpDisabledAlarm.ObjDefsKey = "BCM00"
        Me.uiBpDisabledAlarm.ObjDefsSubKey = "SCRBP"
        Me.uiBpDisabledAlarm.SimulatedData = False
        Me.uiBpDisabledAlarm.TabStop = False
        Me.uiBpDisabledAlarm.Tag = "SCRBP"
        '
        'uiBnDisabledAlarm
        '
        resources.ApplyResources(Me.uiBnDisabledAlarm, "uiBnDisabledAlarm")
        Me.uiBnDisabledAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBnDisabledAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBnDisabledAlarm.HideErrorBorders = True
        Me.uiBnDisabledAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBnDisabledAlarm.Name = "uiBnDisabledAlarm"
        Me.uiBnDisabledAlarm.ObjDefsKey = "BCM00"
        Me.uiBnDisabledAlarm.ObjDefsSubKey = "SCRCN"
        Me.uiBnDisabledAlarm.SimulatedData = False
        Me.uiBnDisabledAlarm.TabStop = False
        Me.uiBnDisabledAlarm.Tag = "SCRCN"
        '
        'uiBpConductingAlarm
        '
        resources.ApplyResources(Me.uiBpConductingAlarm, "uiBpConductingAlarm")
        Me.uiBpConductingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBpConductingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBpConductingAlarm.HideErrorBorders = True
        Me.uiBpConductingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBpConductingAlarm.Name = "uiBpConductingAlarm"
        Me.uiBpConductingAlarm.ObjDefsKey = "BCM00"
        Me.uiBpConductingAlarm.ObjDefsSubKey = "CSBP"
        Me.uiBpConductingAlarm.SimulatedData = False
        Me.uiBpConductingAlarm.TabStop = False
        Me.uiBpConductingAlarm.Tag = "CSBP"
        '
        'uiBnConductingAlarm
        '
        resources.ApplyResources(Me.uiBnConductingAlarm, "uiBnConductingAlarm")
        Me.uiBnConductingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBnConductingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBnConductingAlarm.HideErrorBorders = True
        Me.uiBnConductingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBnConductingAlarm.Name = "uiBnConductingAlarm"
        Me.uiBnConductingAlarm.ObjDefsKey = "BCM00"
        Me.uiBnConductingAlarm.ObjDefsSubKey = "CSBN"
        Me.uiBnConductingAlarm.SimulatedData = False
        Me.uiBnConductingAlarm.TabStop = False
        Me.uiBnConductingAlarm.Tag = "CSBN"
        '
        'uiBpHighTempAlarm
        '
        resources.ApplyResources(Me.uiBpHighTempAlarm, "uiBpHighTempAlarm")
        Me.uiBpHighTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBpHighTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBpHighTempAlarm.HideErrorBorders = True
        Me.uiBpHighTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBpHighTempAlarm.Name = "uiBpHighTempAlarm"
        Me.uiBpHighTempAlarm.ObjDefsKey = "BCM00"
        Me.uiBpHighTempAlarm.ObjDefsSubKey = "SCRBP_HTEMP"
        Me.uiBpHighTempAlarm.SimulatedData = False
        Me.uiBpHighTempAlarm.TabStop = False
        Me.uiBpHighTempAlarm.Tag = "SCRBP_HTEMP"
        '
        'uiBnHighTempAlarm
        '
        resources.ApplyResources(Me.uiBnHighTempAlarm, "uiBnHighTempAlarm")
        Me.uiBnHighTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBnHighTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBnHighTempAlarm.HideErrorBorders = True
        Me.uiBnHighTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBnHighTempAlarm.Name = "uiBnHighTempAlarm"
        Me.uiBnHighTempAlarm.ObjDefsKey = "BCM00"
        Me.uiBnHighTempAlarm.ObjDefsSubKey = "SCRBN_HTEMP"
        Me.uiBnHighTempAlarm.SimulatedData = False
        Me.uiBnHighTempAlarm.TabStop = False
        Me.uiBnHighTempAlarm.Tag = "SCRBN_HTEMP"
        '
        'uiBpLowTempAlarm
        '
        resources.ApplyResources(Me.uiBpLowTempAlarm, "uiBpLowTempAlarm")
        Me.uiBpLowTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBpLowTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBpLowTempAlarm.HideErrorBorders = True
        Me.uiBpLowTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBpLowTempAlarm.Name = "uiBpLowTempAlarm"
        Me.uiBpLowTempAlarm.ObjDefsKey = "BCM00"
        Me.uiBpLowTempAlarm.ObjDefsSubKey = "SCRBP_LTEMP"
        Me.uiBpLowTempAlarm.SimulatedData = False
        Me.uiBpLowTempAlarm.TabStop = False
        Me.uiBpLowTempAlarm.Tag = "SCRBP_LTEMP"
        '
        'uiBnLowTempAlarm
        '
        resources.ApplyResources(Me.uiBnLowTempAlarm, "uiBnLowTempAlarm")
        Me.uiBnLowTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBnLowTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBnLowTempAlarm.HideErrorBorders = True
        Me.uiBnLowTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBnLowTempAlarm.Name = "uiBnLowTempAlarm"
        Me.uiBnLowTempAlarm.ObjDefsKey = "BCM00"
        Me.uiBnLowTempAlarm.ObjDefsSubKey = "SCRBN_LTEMP"
        Me.uiBnLowTempAlarm.SimulatedData = False
        Me.uiBnLowTempAlarm.TabStop = False
        Me.uiBnLowTempAlarm.Tag = "SCRBN_LTEMP"
        '
        'uiCsBFailAlarm
        '
        resources.ApplyResources(Me.uiCsBFailAlarm, "uiCsBFailAlarm")
        Me.uiCsBFailAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCsBFailAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCsBFailAlarm.HideErrorBorders = True
        Me.uiCsBFailAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCsBFailAlarm.Name = "uiCsBFailAlarm"
        Me.uiCsBFailAlarm.ObjDefsKey = "BCM00"
        Me.uiCsBFailAlarm.ObjDefsSubKey = "CSLINEB"
        Me.uiCsBFailAlarm.SimulatedData = False
        Me.uiCsBFailAlarm.TabStop = False
        Me.uiCsBFailAlarm.Tag = "CSLINEB"
        '
        'uiLineFuseBAlarm
        '
        resources.ApplyResources(Me.uiLineFuseBAlarm, "uiLineFuseBAlarm")
        Me.uiLineFuseBAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiLineFuseBAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiLineFuseBAlarm.HideErrorBorders = True
        Me.uiLineFuseBAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiLineFuseBAlarm.Name = "uiLineFuseBAlarm"
        Me.uiLineFuseBAlarm.ObjDefsKey = "BCM00"
        Me.uiLineFuseBAlarm.ObjDefsSubKey = "FUSE_LB"
        Me.uiLineFuseBAlarm.SimulatedData = False
        Me.uiLineFuseBAlarm.TabStop = False
        Me.uiLineFuseBAlarm.Tag = "FUSE_LB"
        '
        'GroupBox9
        '
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Controls.Add(Me.FlowLayoutPanel9)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCpDisabledAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCnDisabledAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCpConductingAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCnConductingAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCpHighTempAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCnHighTempAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCpLowTempAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCnLowTempAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiCsCFailAlarm)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiLineFuseCAlarm)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'uiCpDisabledAlarm
        '
        resources.ApplyResources(Me.uiCpDisabledAlarm, "uiCpDisabledAlarm")
        Me.uiCpDisabledAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCpDisabledAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCpDisabledAlarm.HideErrorBorders = True
        Me.uiCpDisabledAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCpDisabledAlarm.Name = "uiCpDisabledAlarm"
        Me.uiCpDisabledAlarm.ObjDefsKey = "BCM00"
        Me.uiCpDisabledAlarm.ObjDefsSubKey = "SCRCP"
        Me.uiCpDisabledAlarm.SimulatedData = False
        Me.uiCpDisabledAlarm.TabStop = False
        Me.uiCpDisabledAlarm.Tag = "SCRCP"
        '
        'uiCnDisabledAlarm
        '
        resources.ApplyResources(Me.uiCnDisabledAlarm, "uiCnDisabledAlarm")
        Me.uiCnDisabledAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCnDisabledAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCnDisabledAlarm.HideErrorBorders = True
        Me.uiCnDisabledAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCnDisabledAlarm.Name = "uiCnDisabledAlarm"
        Me.uiCnDisabledAlarm.ObjDefsKey = "BCM00"
        Me.uiCnDisabledAlarm.ObjDefsSubKey = "SCRCN"
        Me.uiCnDisabledAlarm.SimulatedData = False
        Me.uiCnDisabledAlarm.TabStop = False
        Me.uiCnDisabledAlarm.Tag = "SCRCN"
        '
        'uiCpConductingAlarm
        '
        resources.ApplyResources(Me.uiCpConductingAlarm, "uiCpConductingAlarm")
        Me.uiCpConductingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCpConductingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCpConductingAlarm.HideErrorBorders = True
        Me.uiCpConductingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCpConductingAlarm.Name = "uiCpConductingAlarm"
        Me.uiCpConductingAlarm.ObjDefsKey = "BCM00"
        Me.uiCpConductingAlarm.ObjDefsSubKey = "CSCP"
        Me.uiCpConductingAlarm.SimulatedData = False
        Me.uiCpConductingAlarm.TabStop = False
        Me.uiCpConductingAlarm.Tag = "CSCP"
        '
        'uiCnConductingAlarm
        '
        resources.ApplyResources(Me.uiCnConductingAlarm, "uiCnConductingAlarm")
        Me.uiCnConductingAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCnConductingAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCnConductingAlarm.HideErrorBorders = True
        Me.uiCnConductingAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCnConductingAlarm.Name = "uiCnConductingAlarm"
        Me.uiCnConductingAlarm.ObjDefsKey = "BCM00"
        Me.uiCnConductingAlarm.ObjDefsSubKey = "CSCN"
        Me.uiCnConductingAlarm.SimulatedData = False
        Me.uiCnConductingAlarm.TabStop = False
        Me.uiCnConductingAlarm.Tag = "CSCN"
        '
        'uiCpHighTempAlarm
        '
        resources.ApplyResources(Me.uiCpHighTempAlarm, "uiCpHighTempAlarm")
        Me.uiCpHighTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCpHighTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCpHighTempAlarm.HideErrorBorders = True
        Me.uiCpHighTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCpHighTempAlarm.Name = "uiCpHighTempAlarm"
        Me.uiCpHighTempAlarm.ObjDefsKey = "BCM00"
        Me.uiCpHighTempAlarm.ObjDefsSubKey = "SCRCP_HTEMP"
        Me.uiCpHighTempAlarm.SimulatedData = False
        Me.uiCpHighTempAlarm.TabStop = False
        Me.uiCpHighTempAlarm.Tag = "SCRCP_HTEMP"
        '
        'uiCnHighTempAlarm
        '
        resources.ApplyResources(Me.uiCnHighTempAlarm, "uiCnHighTempAlarm")
        Me.uiCnHighTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCnHighTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCnHighTempAlarm.HideErrorBorders = True
        Me.uiCnHighTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCnHighTempAlarm.Name = "uiCnHighTempAlarm"
        Me.uiCnHighTempAlarm.ObjDefsKey = "BCM00"
        Me.uiCnHighTempAlarm.ObjDefsSubKey = "SCRCN_HTEMP"
        Me.uiCnHighTempAlarm.SimulatedData = False
        Me.uiCnHighTempAlarm.TabStop = False
        Me.uiCnHighTempAlarm.Tag = "SCRCN_HTEMP"
        '
        'uiCpLowTempAlarm
        '
        resources.ApplyResources(Me.uiCpLowTempAlarm, "uiCpLowTempAlarm")
        Me.uiCpLowTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCpLowTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCpLowTempAlarm.HideErrorBorders = True
        Me.uiCpLowTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCpLowTempAlarm.Name = "uiCpLowTempAlarm"
        Me.uiCpLowTempAlarm.ObjDefsKey = "BCM00"
        Me.uiCpLowTempAlarm.ObjDefsSubKey = "SCRCP_LTEMP"
        Me.uiCpLowTempAlarm.SimulatedData = False
        Me.uiCpLowTempAlarm.TabStop = False
        Me.uiCpLowTempAlarm.Tag = "SCRCP_LTEMP"
        '
        'uiCnLowTempAlarm
        '
        resources.ApplyResources(Me.uiCnLowTempAlarm, "uiCnLowTempAlarm")
        Me.uiCnLowTempAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCnLowTempAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCnLowTempAlarm.HideErrorBorders = True
        Me.uiCnLowTempAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCnLowTempAlarm.Name = "uiCnLowTempAlarm"
        Me.uiCnLowTempAlarm.ObjDefsKey = "BCM00"
        Me.uiCnLowTempAlarm.ObjDefsSubKey = "SCRCN_LTEMP"
        Me.uiCnLowTempAlarm.SimulatedData = False
        Me.uiCnLowTempAlarm.TabStop = False
        Me.uiCnLowTempAlarm.Tag = "SCRCN_LTEMP"
        '
        'uiCsCFailAlarm
        '
        resources.ApplyResources(Me.uiCsCFailAlarm, "uiCsCFailAlarm")
        Me.uiCsCFailAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiCsCFailAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiCsCFailAlarm.HideErrorBorders = True
        Me.uiCsCFailAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiCsCFailAlarm.Name = "uiCsCFailAlarm"
        Me.uiCsCFailAlarm.ObjDefsKey = "BCM00"
        Me.uiCsCFailAlarm.ObjDefsSubKey = "CSLINEC"
        Me.uiCsCFailAlarm.SimulatedData = False
        Me.uiCsCFailAlarm.TabStop = False
        Me.uiCsCFailAlarm.Tag = "CSLINEC"
        '
        'uiLineFuseCAlarm
        '
        resources.ApplyResources(Me.uiLineFuseCAlarm, "uiLineFuseCAlarm")
        Me.uiLineFuseCAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiLineFuseCAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiLineFuseCAlarm.HideErrorBorders = True
        Me.uiLineFuseCAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiLineFuseCAlarm.Name = "uiLineFuseCAlarm"
        Me.uiLineFuseCAlarm.ObjDefsKey = "BCM00"
        Me.uiLineFuseCAlarm.ObjDefsSubKey = "FUSE_LC"
        Me.uiLineFuseCAlarm.SimulatedData = False
        Me.uiLineFuseCAlarm.TabStop = False
        Me.uiLineFuseCAlarm.Tag = "FUSE_LC"
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiXferMainFanAlarm)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiMainFanStuckOffAlarm)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiMainFanStuckOnAlarm)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiXferBackupFanAlarm)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiBackupFanStuckOffAlarm)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiBackupFanStuckOnAlarm)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiXferMainFanAlarm
        '
        resources.ApplyResources(Me.uiXferMainFanAlarm, "uiXferMainFanAlarm")
        Me.uiXferMainFanAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiXferMainFanAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiXferMainFanAlarm.HideErrorBorders = True
        Me.uiXferMainFanAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiXferMainFanAlarm.Name = "uiXferMainFanAlarm"
        Me.uiXferMainFanAlarm.ObjDefsKey = "BCM00"
        Me.uiXferMainFanAlarm.ObjDefsSubKey = "XFER_TO_MAIN_FAN"
        Me.uiXferMainFanAlarm.SimulatedData = False
        Me.uiXferMainFanAlarm.TabStop = False
        Me.uiXferMainFanAlarm.Tag = "XFER_TO_MAIN_FAN"
        '
        'uiMainFanStuckOffAlarm
        '
        resources.ApplyResources(Me.uiMainFanStuckOffAlarm, "uiMainFanStuckOffAlarm")
        Me.uiMainFanStuckOffAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiMainFanStuckOffAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiMainFanStuckOffAlarm.HideErrorBorders = True
        Me.uiMainFanStuckOffAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiMainFanStuckOffAlarm.Name = "uiMainFanStuckOffAlarm"
        Me.uiMainFanStuckOffAlarm.ObjDefsKey = "BCM00"
        Me.uiMainFanStuckOffAlarm.ObjDefsSubKey = "MAIN_FAN_NOT_ON"
        Me.uiMainFanStuckOffAlarm.SimulatedData = False
        Me.uiMainFanStuckOffAlarm.TabStop = False
        Me.uiMainFanStuckOffAlarm.Tag = "MAIN_FAN_NOT_ON"
        '
        'uiMainFanStuckOnAlarm
        '
        resources.ApplyResources(Me.uiMainFanStuckOnAlarm, "uiMainFanStuckOnAlarm")
        Me.uiMainFanStuckOnAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiMainFanStuckOnAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiMainFanStuckOnAlarm.HideErrorBorders = True
        Me.uiMainFanStuckOnAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiMainFanStuckOnAlarm.Name = "uiMainFanStuckOnAlarm"
        Me.uiMainFanStuckOnAlarm.ObjDefsKey = "BCM00"
        Me.uiMainFanStuckOnAlarm.ObjDefsSubKey = "MAIN_FAN_STUCK_ON"
        Me.uiMainFanStuckOnAlarm.SimulatedData = False
        Me.uiMainFanStuckOnAlarm.TabStop = False
        Me.uiMainFanStuckOnAlarm.Tag = "MAIN_FAN_STUCK_ON"
        '
        'uiXferBackupFanAlarm
        '
        resources.ApplyResources(Me.uiXferBackupFanAlarm, "uiXferBackupFanAlarm")
        Me.uiXferBackupFanAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiXferBackupFanAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiXferBackupFanAlarm.HideErrorBorders = True
        Me.uiXferBackupFanAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiXferBackupFanAlarm.Name = "uiXferBackupFanAlarm"
        Me.uiXferBackupFanAlarm.ObjDefsKey = "BCM00"
        Me.uiXferBackupFanAlarm.ObjDefsSubKey = "XFER_TO_BCKUP_FAN"
        Me.uiXferBackupFanAlarm.SimulatedData = False
        Me.uiXferBackupFanAlarm.TabStop = False
        Me.uiXferBackupFanAlarm.Tag = "XFER_TO_BCKUP_FAN"
        '
        'uiBackupFanStuckOffAlarm
        '
        resources.ApplyResources(Me.uiBackupFanStuckOffAlarm, "uiBackupFanStuckOffAlarm")
        Me.uiBackupFanStuckOffAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBackupFanStuckOffAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBackupFanStuckOffAlarm.HideErrorBorders = True
        Me.uiBackupFanStuckOffAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBackupFanStuckOffAlarm.Name = "uiBackupFanStuckOffAlarm"
        Me.uiBackupFanStuckOffAlarm.ObjDefsKey = "BCM00"
        Me.uiBackupFanStuckOffAlarm.ObjDefsSubKey = "BACKUP_FAN_NOT_ON"
        Me.uiBackupFanStuckOffAlarm.SimulatedData = False
        Me.uiBackupFanStuckOffAlarm.TabStop = False
        Me.uiBackupFanStuckOffAlarm.Tag = "BACKUP_FAN_NOT_ON"
        '
        'uiBackupFanStuckOnAlarm
        '
        resources.ApplyResources(Me.uiBackupFanStuckOnAlarm, "uiBackupFanStuckOnAlarm")
        Me.uiBackupFanStuckOnAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiBackupFanStuckOnAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiBackupFanStuckOnAlarm.HideErrorBorders = True
        Me.uiBackupFanStuckOnAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiBackupFanStuckOnAlarm.Name = "uiBackupFanStuckOnAlarm"
        Me.uiBackupFanStuckOnAlarm.ObjDefsKey = "BCM00"
        Me.uiBackupFanStuckOnAlarm.ObjDefsSubKey = "BCKP_FAN_STUCK_ON"
        Me.uiBackupFanStuckOnAlarm.SimulatedData = False
        Me.uiBackupFanStuckOnAlarm.TabStop = False
        Me.uiBackupFanStuckOnAlarm.Tag = "BCKP_FAN_STUCK_ON"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd1OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd1ShortAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd2OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd2ShortAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd3OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd3ShortAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd4OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd4ShortAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd5OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd5ShortAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd6OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd6ShortAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd7OpenAlarm)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiRtd7ShortAlarm)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiRtd1OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd1OpenAlarm, "uiRtd1OpenAlarm")
        Me.uiRtd1OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd1OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd1OpenAlarm.HideErrorBorders = True
        Me.uiRtd1OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd1OpenAlarm.Name = "uiRtd1OpenAlarm"
        Me.uiRtd1OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd1OpenAlarm.ObjDefsSubKey = "RTD1_OPEN"
        Me.uiRtd1OpenAlarm.SimulatedData = False
        Me.uiRtd1OpenAlarm.TabStop = False
        Me.uiRtd1OpenAlarm.Tag = "RTD1_OPEN"
        '
        'uiRtd1ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd1ShortAlarm, "uiRtd1ShortAlarm")
        Me.uiRtd1ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd1ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd1ShortAlarm.HideErrorBorders = True
        Me.uiRtd1ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd1ShortAlarm.Name = "uiRtd1ShortAlarm"
        Me.uiRtd1ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd1ShortAlarm.ObjDefsSubKey = "RTD1_SHORT"
        Me.uiRtd1ShortAlarm.SimulatedData = False
        Me.uiRtd1ShortAlarm.TabStop = False
        Me.uiRtd1ShortAlarm.Tag = "RTD1_SHORT"
        '
        'uiRtd2OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd2OpenAlarm, "uiRtd2OpenAlarm")
        Me.uiRtd2OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd2OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd2OpenAlarm.HideErrorBorders = True
        Me.uiRtd2OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd2OpenAlarm.Name = "uiRtd2OpenAlarm"
        Me.uiRtd2OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd2OpenAlarm.ObjDefsSubKey = "RTD2_OPEN"
        Me.uiRtd2OpenAlarm.SimulatedData = False
        Me.uiRtd2OpenAlarm.TabStop = False
        Me.uiRtd2OpenAlarm.Tag = "RTD2_OPEN"
        '
        'uiRtd2ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd2ShortAlarm, "uiRtd2ShortAlarm")
        Me.uiRtd2ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd2ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd2ShortAlarm.HideErrorBorders = True
        Me.uiRtd2ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd2ShortAlarm.Name = "uiRtd2ShortAlarm"
        Me.uiRtd2ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd2ShortAlarm.ObjDefsSubKey = "RTD2_SHORT"
        Me.uiRtd2ShortAlarm.SimulatedData = False
        Me.uiRtd2ShortAlarm.TabStop = False
        Me.uiRtd2ShortAlarm.Tag = "RTD2_SHORT"
        '
        'uiRtd3OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd3OpenAlarm, "uiRtd3OpenAlarm")
        Me.uiRtd3OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd3OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd3OpenAlarm.HideErrorBorders = True
        Me.uiRtd3OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd3OpenAlarm.Name = "uiRtd3OpenAlarm"
        Me.uiRtd3OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd3OpenAlarm.ObjDefsSubKey = "RTD3_OPEN"
        Me.uiRtd3OpenAlarm.SimulatedData = False
        Me.uiRtd3OpenAlarm.TabStop = False
        Me.uiRtd3OpenAlarm.Tag = "RTD3_OPEN"
        '
        'uiRtd3ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd3ShortAlarm, "uiRtd3ShortAlarm")
        Me.uiRtd3ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd3ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd3ShortAlarm.HideErrorBorders = True
        Me.uiRtd3ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd3ShortAlarm.Name = "uiRtd3ShortAlarm"
        Me.uiRtd3ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd3ShortAlarm.ObjDefsSubKey = "RTD3_SHORT"
        Me.uiRtd3ShortAlarm.SimulatedData = False
        Me.uiRtd3ShortAlarm.TabStop = False
        Me.uiRtd3ShortAlarm.Tag = "RTD3_SHORT"
        '
        'uiRtd4OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd4OpenAlarm, "uiRtd4OpenAlarm")
        Me.uiRtd4OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd4OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd4OpenAlarm.HideErrorBorders = True
        Me.uiRtd4OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd4OpenAlarm.Name = "uiRtd4OpenAlarm"
        Me.uiRtd4OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd4OpenAlarm.ObjDefsSubKey = "RTD4_OPEN"
        Me.uiRtd4OpenAlarm.SimulatedData = False
        Me.uiRtd4OpenAlarm.TabStop = False
        Me.uiRtd4OpenAlarm.Tag = "RTD4_OPEN"
        '
        'uiRtd4ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd4ShortAlarm, "uiRtd4ShortAlarm")
        Me.uiRtd4ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd4ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd4ShortAlarm.HideErrorBorders = True
        Me.uiRtd4ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd4ShortAlarm.Name = "uiRtd4ShortAlarm"
        Me.uiRtd4ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd4ShortAlarm.ObjDefsSubKey = "RTD4_SHORT"
        Me.uiRtd4ShortAlarm.SimulatedData = False
        Me.uiRtd4ShortAlarm.TabStop = False
        Me.uiRtd4ShortAlarm.Tag = "RTD4_SHORT"
        '
        'uiRtd5OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd5OpenAlarm, "uiRtd5OpenAlarm")
        Me.uiRtd5OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd5OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd5OpenAlarm.HideErrorBorders = True
        Me.uiRtd5OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd5OpenAlarm.Name = "uiRtd5OpenAlarm"
        Me.uiRtd5OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd5OpenAlarm.ObjDefsSubKey = "RTD5_OPEN"
        Me.uiRtd5OpenAlarm.SimulatedData = False
        Me.uiRtd5OpenAlarm.TabStop = False
        Me.uiRtd5OpenAlarm.Tag = "RTD5_OPEN"
        '
        'uiRtd5ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd5ShortAlarm, "uiRtd5ShortAlarm")
        Me.uiRtd5ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd5ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd5ShortAlarm.HideErrorBorders = True
        Me.uiRtd5ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd5ShortAlarm.Name = "uiRtd5ShortAlarm"
        Me.uiRtd5ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd5ShortAlarm.ObjDefsSubKey = "RTD5_SHORT"
        Me.uiRtd5ShortAlarm.SimulatedData = False
        Me.uiRtd5ShortAlarm.TabStop = False
        Me.uiRtd5ShortAlarm.Tag = "RTD5_SHORT"
        '
        'uiRtd6OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd6OpenAlarm, "uiRtd6OpenAlarm")
        Me.uiRtd6OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd6OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd6OpenAlarm.HideErrorBorders = True
        Me.uiRtd6OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd6OpenAlarm.Name = "uiRtd6OpenAlarm"
        Me.uiRtd6OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd6OpenAlarm.ObjDefsSubKey = "RTD6_OPEN"
        Me.uiRtd6OpenAlarm.SimulatedData = False
        Me.uiRtd6OpenAlarm.TabStop = False
        Me.uiRtd6OpenAlarm.Tag = "RTD6_OPEN"
        '
        'uiRtd6ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd6ShortAlarm, "uiRtd6ShortAlarm")
        Me.uiRtd6ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd6ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd6ShortAlarm.HideErrorBorders = True
        Me.uiRtd6ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd6ShortAlarm.Name = "uiRtd6ShortAlarm"
        Me.uiRtd6ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd6ShortAlarm.ObjDefsSubKey = "RTD6_SHORT"
        Me.uiRtd6ShortAlarm.SimulatedData = False
        Me.uiRtd6ShortAlarm.TabStop = False
        Me.uiRtd6ShortAlarm.Tag = "RTD6_SHORT"
        '
        'uiRtd7OpenAlarm
        '
        resources.ApplyResources(Me.uiRtd7OpenAlarm, "uiRtd7OpenAlarm")
        Me.uiRtd7OpenAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd7OpenAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd7OpenAlarm.HideErrorBorders = True
        Me.uiRtd7OpenAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd7OpenAlarm.Name = "uiRtd7OpenAlarm"
        Me.uiRtd7OpenAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd7OpenAlarm.ObjDefsSubKey = "RTD7_OPEN"
        Me.uiRtd7OpenAlarm.SimulatedData = False
        Me.uiRtd7OpenAlarm.TabStop = False
        Me.uiRtd7OpenAlarm.Tag = "RTD7_OPEN"
        '
        'uiRtd7ShortAlarm
        '
        resources.ApplyResources(Me.uiRtd7ShortAlarm, "uiRtd7ShortAlarm")
        Me.uiRtd7ShortAlarm.BackColor = System.Drawing.SystemColors.Control
        Me.uiRtd7ShortAlarm.ControlStyle = Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED.EnumControlStyle.LED
        Me.uiRtd7ShortAlarm.HideErrorBorders = True
        Me.uiRtd7ShortAlarm.LEDRangeText = "True,Red;False,Grey"
        Me.uiRtd7ShortAlarm.Name = "uiRtd7ShortAlarm"
        Me.uiRtd7ShortAlarm.ObjDefsKey = "BCM00"
        Me.uiRtd7ShortAlarm.ObjDefsSubKey = "RTD7_SHORT"
        Me.uiRtd7ShortAlarm.SimulatedData = False
        Me.uiRtd7ShortAlarm.TabStop = False
        Me.uiRtd7ShortAlarm.Tag = "RTD7_SHORT"
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'FlowLayoutPanel10
        '
        resources.ApplyResources(Me.FlowLayoutPanel10, "FlowLayoutPanel10")
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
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
        'BcmStatusView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "BcmStatusView"
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
