<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AutoTuneView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AutoTuneView))
        Me.uiSplitTC = New System.Windows.Forms.SplitContainer()
        Me.uiGphVT = New Basler.BESTCOMSPro.CustomControls.ZGraph()
        Me.uiGphVR = New Basler.BESTCOMSPro.CustomControls.ZGraph()
        Me.uiMainSplit = New System.Windows.Forms.Splitter()
        Me.uibtnAutoTune = New System.Windows.Forms.Button()
        Me.BaslerGroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uiResultsTdoLabel = New System.Windows.Forms.Label()
        Me.uiResultsTeLabel = New System.Windows.Forms.Label()
        Me.uiResultsTdo = New System.Windows.Forms.TextBox()
        Me.uiResultsTe = New System.Windows.Forms.TextBox()
        Me.BaslerGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.uiATResultsKd = New System.Windows.Forms.TextBox()
        Me.uiATResultsKi = New System.Windows.Forms.TextBox()
        Me.uiATResultsKp = New System.Windows.Forms.TextBox()
        Me.uiATResultsKg = New System.Windows.Forms.TextBox()
        Me.uiStatusPanel = New System.Windows.Forms.Panel()
        Me.uiIterationPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.uiSwarmIteration = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.uiSwarmEstIdx = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.uiAutoTuneStatus = New System.Windows.Forms.Label()
        Me.uiStatusProgressBar = New System.Windows.Forms.ProgressBar()
        Me.uiConfigPowerInputType = New Basler.BESTCOMSPro.MainLibrary.EZComboBox()
        Me.uiConfigDesignMethod = New Basler.BESTCOMSPro.MainLibrary.EZComboBox()
        Me.uiTmrSimulation = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.uiMnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.uimnuStopTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.uiMnuLoopGain = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuStepOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.uiSyncGraphScrolling = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuSetGain = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuTrimCurveStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuRunSwarm = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrDelay = New System.Windows.Forms.Timer(Me.components)
        Me.uiMonitor = New System.Windows.Forms.Timer(Me.components)
        Me.uiExciterType = New Basler.BESTCOMSPro.MainLibrary.EZComboBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.uiSplitTC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiSplitTC.Panel1.SuspendLayout()
        Me.uiSplitTC.Panel2.SuspendLayout()
        Me.uiSplitTC.SuspendLayout()
        Me.BaslerGroupBox2.SuspendLayout()
        Me.BaslerGroupBox1.SuspendLayout()
        Me.uiStatusPanel.SuspendLayout()
        Me.uiIterationPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSplitTC
        '
        resources.ApplyResources(Me.uiSplitTC, "uiSplitTC")
        Me.uiSplitTC.Name = "uiSplitTC"
        '
        'uiSplitTC.Panel1
        '
        Me.uiSplitTC.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.uiSplitTC.Panel1.Controls.Add(Me.uiGphVT)
        Me.uiSplitTC.Panel1.Tag = "TopPnl"
        '
        'uiSplitTC.Panel2
        '
        Me.uiSplitTC.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.uiSplitTC.Panel2.Controls.Add(Me.uiGphVR)
        Me.uiSplitTC.Panel2.Tag = "BotPnl"
        '
        'uiGphVT
        '
        Me.uiGphVT.ActiveCurveName = "curve"
        Me.uiGphVT.Cursor1Color = System.Drawing.Color.Blue
        Me.uiGphVT.Cursor2Color = System.Drawing.Color.OrangeRed
        Me.uiGphVT.DefaultWindowSize = 100!
        Me.uiGphVT.DELTACURSORFORMAT = "{0:0.0000}"
        Me.uiGphVT.DisplayDataPoints = False
        resources.ApplyResources(Me.uiGphVT, "uiGphVT")
        Me.uiGphVT.ExportXfmt = ""
        Me.uiGphVT.ExportYfmt = ""
        Me.uiGphVT.LineType = Basler.BESTCOMSPro.Utilities.ZGphUtils.Line.LineType.Normal
        Me.uiGphVT.MaxXValidation = 10000000000.0R
        Me.uiGphVT.MaxYValidation = 10000000000.0R
        Me.uiGphVT.MenuAllowGraphFomatting = True
        Me.uiGphVT.MenuSetXScaleEnabled = True
        Me.uiGphVT.MenuSetYScaleEnabled = True
        Me.uiGphVT.MinXValidation = -10000000000.0R
        Me.uiGphVT.MinYValidation = -10000000000.0R
        Me.uiGphVT.Name = "uiGphVT"
        Me.uiGphVT.ShowCursors = False
        Me.uiGphVT.ShowGridLines = True
        Me.uiGphVT.ShowPointValues = False
        Me.uiGphVT.SnapToDataPoint = False
        Me.uiGphVT.XCURSORFORMAT = "{0:0.000}"
        Me.uiGphVT.YCURSORFORMAT = "{0:0.000}"
        Me.uiGphVT.ZoomXMax = 1000
        '
        'uiGphVR
        '
        Me.uiGphVR.ActiveCurveName = "curve"
        Me.uiGphVR.Cursor1Color = System.Drawing.Color.Blue
        Me.uiGphVR.Cursor2Color = System.Drawing.Color.OrangeRed
        Me.uiGphVR.DefaultWindowSize = 100!
        Me.uiGphVR.DELTACURSORFORMAT = "{0:0.0000}"
        Me.uiGphVR.DisplayDataPoints = False
        resources.ApplyResources(Me.uiGphVR, "uiGphVR")
        Me.uiGphVR.ExportXfmt = ""
        Me.uiGphVR.ExportYfmt = ""
        Me.uiGphVR.LineType = Basler.BESTCOMSPro.Utilities.ZGphUtils.Line.LineType.Normal
        Me.uiGphVR.MaxXValidation = 10000000000.0R
        Me.uiGphVR.MaxYValidation = 10000000000.0R
        Me.uiGphVR.MenuAllowGraphFomatting = True
        Me.uiGphVR.MenuSetXScaleEnabled = True
        Me.uiGphVR.MenuSetYScaleEnabled = True
        Me.uiGphVR.MinXValidation = -10000000000.0R
        Me.uiGphVR.MinYValidation = -10000000000.0R
        Me.uiGphVR.Name = "uiGphVR"
        Me.uiGphVR.ShowCursors = False
        Me.uiGphVR.ShowGridLines = True
        Me.uiGphVR.ShowPointValues = False
        Me.uiGphVR.SnapToDataPoint = False
        Me.uiGphVR.XCURSORFORMAT = "{0:0.000}"
        Me.uiGphVR.YCURSORFORMAT = "{0:0.000}"
        Me.uiGphVR.ZoomXMax = 1000
        '
        'uiMainSplit
        '
        Me.uiMainSplit.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.uiMainSplit, "uiMainSplit")
        Me.uiMainSplit.Name = "uiMainSplit"
        Me.uiMainSplit.TabStop = False
        '
        'uibtnAutoTune
        '
        resources.ApplyResources(Me.uibtnAutoTune, "uibtnAutoTune")
        Me.uibtnAutoTune.Name = "uibtnAutoTune"
        Me.uibtnAutoTune.UseVisualStyleBackColor = False
        '
        'BaslerGroupBox2
        '
        resources.ApplyResources(Me.BaslerGroupBox2, "BaslerGroupBox2")
        Me.BaslerGroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.BaslerGroupBox2.Controls.Add(Me.FlowLayoutPanel4)
        Me.BaslerGroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerGroupBox2.Name = "BaslerGroupBox2"
        Me.BaslerGroupBox2.TabStop = False
        '
        'uiResultsTdoLabel
        '
        resources.ApplyResources(Me.uiResultsTdoLabel, "uiResultsTdoLabel")
        Me.uiResultsTdoLabel.Name = "uiResultsTdoLabel"
        '
        'uiResultsTeLabel
        '
        resources.ApplyResources(Me.uiResultsTeLabel, "uiResultsTeLabel")
        Me.uiResultsTeLabel.Name = "uiResultsTeLabel"
        '
        'uiResultsTdo
        '
        resources.ApplyResources(Me.uiResultsTdo, "uiResultsTdo")
        Me.uiResultsTdo.Name = "uiResultsTdo"
        Me.uiResultsTdo.ReadOnly = True
        '
        'uiResultsTe
        '
        resources.ApplyResources(Me.uiResultsTe, "uiResultsTe")
        Me.uiResultsTe.Name = "uiResultsTe"
        Me.uiResultsTe.ReadOnly = True
        '
        'BaslerGroupBox1
        '
        resources.ApplyResources(Me.BaslerGroupBox1, "BaslerGroupBox1")
        Me.BaslerGroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.BaslerGroupBox1.Controls.Add(Me.FlowLayoutPanel3)
        Me.BaslerGroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerGroupBox1.Name = "BaslerGroupBox1"
        Me.BaslerGroupBox1.TabStop = False
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'uiATResultsKd
        '
        resources.ApplyResources(Me.uiATResultsKd, "uiATResultsKd")
        Me.uiATResultsKd.Name = "uiATResultsKd"
        Me.uiATResultsKd.ReadOnly = True
        '
        'uiATResultsKi
        '
        resources.ApplyResources(Me.uiATResultsKi, "uiATResultsKi")
        Me.uiATResultsKi.Name = "uiATResultsKi"
        Me.uiATResultsKi.ReadOnly = True
        '
        'uiATResultsKp
        '
        resources.ApplyResources(Me.uiATResultsKp, "uiATResultsKp")
        Me.uiATResultsKp.Name = "uiATResultsKp"
        Me.uiATResultsKp.ReadOnly = True
        '
        'uiATResultsKg
        '
        resources.ApplyResources(Me.uiATResultsKg, "uiATResultsKg")
        Me.uiATResultsKg.Name = "uiATResultsKg"
        Me.uiATResultsKg.ReadOnly = True
        '
        'uiStatusPanel
        '
        Me.uiStatusPanel.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.uiStatusPanel.Controls.Add(Me.uiIterationPanel)
        Me.uiStatusPanel.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiStatusPanel.Controls.Add(Me.uiStatusProgressBar)
        resources.ApplyResources(Me.uiStatusPanel, "uiStatusPanel")
        Me.uiStatusPanel.Name = "uiStatusPanel"
        '
        'uiIterationPanel
        '
        resources.ApplyResources(Me.uiIterationPanel, "uiIterationPanel")
        Me.uiIterationPanel.Controls.Add(Me.Label26)
        Me.uiIterationPanel.Controls.Add(Me.uiSwarmIteration)
        Me.uiIterationPanel.Controls.Add(Me.Label27)
        Me.uiIterationPanel.Controls.Add(Me.uiSwarmEstIdx)
        Me.uiIterationPanel.Name = "uiIterationPanel"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Name = "Label26"
        '
        'uiSwarmIteration
        '
        resources.ApplyResources(Me.uiSwarmIteration, "uiSwarmIteration")
        Me.uiSwarmIteration.ForeColor = System.Drawing.Color.White
        Me.uiSwarmIteration.Name = "uiSwarmIteration"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Name = "Label27"
        '
        'uiSwarmEstIdx
        '
        resources.ApplyResources(Me.uiSwarmEstIdx, "uiSwarmEstIdx")
        Me.uiSwarmEstIdx.ForeColor = System.Drawing.Color.White
        Me.uiSwarmEstIdx.Name = "uiSwarmEstIdx"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.Label18)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiAutoTuneStatus)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Name = "Label18"
        '
        'uiAutoTuneStatus
        '
        resources.ApplyResources(Me.uiAutoTuneStatus, "uiAutoTuneStatus")
        Me.uiAutoTuneStatus.ForeColor = System.Drawing.Color.White
        Me.uiAutoTuneStatus.Name = "uiAutoTuneStatus"
        '
        'uiStatusProgressBar
        '
        resources.ApplyResources(Me.uiStatusProgressBar, "uiStatusProgressBar")
        Me.uiStatusProgressBar.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatusProgressBar.ForeColor = System.Drawing.Color.DodgerBlue
        Me.uiStatusProgressBar.Name = "uiStatusProgressBar"
        '
        'uiConfigPowerInputType
        '
        resources.ApplyResources(Me.uiConfigPowerInputType, "uiConfigPowerInputType")
        Me.uiConfigPowerInputType.BackColor = System.Drawing.SystemColors.Control
        Me.uiConfigPowerInputType.ComboBoxControlEnable = True
        Me.uiConfigPowerInputType.Name = "uiConfigPowerInputType"
        '
        'uiConfigDesignMethod
        '
        resources.ApplyResources(Me.uiConfigDesignMethod, "uiConfigDesignMethod")
        Me.uiConfigDesignMethod.BackColor = System.Drawing.SystemColors.Control
        Me.uiConfigDesignMethod.ComboBoxControlEnable = True
        Me.uiConfigDesignMethod.Name = "uiConfigDesignMethod"
        '
        'uiTmrSimulation
        '
        Me.uiTmrSimulation.Interval = 250
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiMnuFile, Me.uiMnuTest})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'uiMnuFile
        '
        Me.uiMnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiMnuOptions, Me.uimnuStopTest, Me.ToolStripSeparator3, Me.uiMnuLoopGain, Me.uiMnuStepOnly, Me.ToolStripSeparator1, Me.uiSyncGraphScrolling})
        Me.uiMnuFile.Name = "uiMnuFile"
        resources.ApplyResources(Me.uiMnuFile, "uiMnuFile")
        '
        'uiMnuOptions
        '
        Me.uiMnuOptions.Name = "uiMnuOptions"
        resources.ApplyResources(Me.uiMnuOptions, "uiMnuOptions")
        '
        'uimnuStopTest
        '
        Me.uimnuStopTest.Name = "uimnuStopTest"
        resources.ApplyResources(Me.uimnuStopTest, "uimnuStopTest")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'uiMnuLoopGain
        '
        Me.uiMnuLoopGain.Name = "uiMnuLoopGain"
        resources.ApplyResources(Me.uiMnuLoopGain, "uiMnuLoopGain")
        '
        'uiMnuStepOnly
        '
        Me.uiMnuStepOnly.Name = "uiMnuStepOnly"
        resources.ApplyResources(Me.uiMnuStepOnly, "uiMnuStepOnly")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'uiSyncGraphScrolling
        '
        Me.uiSyncGraphScrolling.Checked = True
        Me.uiSyncGraphScrolling.CheckOnClick = True
        Me.uiSyncGraphScrolling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiSyncGraphScrolling.Name = "uiSyncGraphScrolling"
        resources.ApplyResources(Me.uiSyncGraphScrolling, "uiSyncGraphScrolling")
        '
        'uiMnuTest
        '
        Me.uiMnuTest.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiMnuSetGain, Me.uiMnuTrimCurveStart, Me.uiMnuRunSwarm})
        Me.uiMnuTest.Name = "uiMnuTest"
        resources.ApplyResources(Me.uiMnuTest, "uiMnuTest")
        '
        'uiMnuSetGain
        '
        Me.uiMnuSetGain.Name = "uiMnuSetGain"
        resources.ApplyResources(Me.uiMnuSetGain, "uiMnuSetGain")
        '
        'uiMnuTrimCurveStart
        '
        Me.uiMnuTrimCurveStart.Name = "uiMnuTrimCurveStart"
        resources.ApplyResources(Me.uiMnuTrimCurveStart, "uiMnuTrimCurveStart")
        '
        'uiMnuRunSwarm
        '
        Me.uiMnuRunSwarm.Name = "uiMnuRunSwarm"
        resources.ApplyResources(Me.uiMnuRunSwarm, "uiMnuRunSwarm")
        '
        'uiMonitor
        '
        Me.uiMonitor.Interval = 500
        '
        'uiExciterType
        '
        resources.ApplyResources(Me.uiExciterType, "uiExciterType")
        Me.uiExciterType.BackColor = System.Drawing.SystemColors.Control
        Me.uiExciterType.ComboBoxControlEnable = True
        Me.uiExciterType.Name = "uiExciterType"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConfigDesignMethod)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiExciterType)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConfigPowerInputType)
        Me.FlowLayoutPanel2.Controls.Add(Me.uibtnAutoTune)
        Me.FlowLayoutPanel2.Controls.Add(Me.BaslerGroupBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.BaslerGroupBox2)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.Label14)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiATResultsKg)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label15)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiATResultsKp)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label16)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiATResultsKi)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label17)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiATResultsKd)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiResultsTeLabel)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiResultsTe)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiResultsTdoLabel)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiResultsTdo)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'AutoTuneView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.uiSplitTC)
        Me.Controls.Add(Me.uiStatusPanel)
        Me.Controls.Add(Me.uiMainSplit)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "AutoTuneView"
        Me.uiSplitTC.Panel1.ResumeLayout(False)
        Me.uiSplitTC.Panel2.ResumeLayout(False)
        CType(Me.uiSplitTC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiSplitTC.ResumeLayout(False)
        Me.BaslerGroupBox2.ResumeLayout(False)
        Me.BaslerGroupBox2.PerformLayout()
        Me.BaslerGroupBox1.ResumeLayout(False)
        Me.BaslerGroupBox1.PerformLayout()
        Me.uiStatusPanel.ResumeLayout(False)
        Me.uiIterationPanel.ResumeLayout(False)
        Me.uiIterationPanel.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiMainSplit As System.Windows.Forms.Splitter
    Friend WithEvents uibtnAutoTune As System.Windows.Forms.Button
    Friend WithEvents BaslerGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uiResultsTdoLabel As System.Windows.Forms.Label
    Friend WithEvents uiResultsTeLabel As System.Windows.Forms.Label
    Friend WithEvents uiResultsTdo As System.Windows.Forms.TextBox
    Friend WithEvents uiResultsTe As System.Windows.Forms.TextBox
    Friend WithEvents BaslerGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents uiATResultsKd As System.Windows.Forms.TextBox
    Friend WithEvents uiATResultsKi As System.Windows.Forms.TextBox
    Friend WithEvents uiATResultsKp As System.Windows.Forms.TextBox
    Friend WithEvents uiATResultsKg As System.Windows.Forms.TextBox
    Friend WithEvents uiStatusPanel As System.Windows.Forms.Panel
    Friend WithEvents uiSwarmEstIdx As System.Windows.Forms.Label
    Friend WithEvents uiSwarmIteration As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents uiStatusProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents uiAutoTuneStatus As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents uiConfigPowerInputType As MainLibrary.EZComboBox
    Friend WithEvents uiConfigDesignMethod As MainLibrary.EZComboBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents uiMnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiSplitTC As System.Windows.Forms.SplitContainer
    Friend WithEvents uiMnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uimnuStopTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuLoopGain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiGphVT As CustomControls.ZGraph
    Friend WithEvents uiGphVR As CustomControls.ZGraph
    Friend WithEvents uiMnuStepOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents uiSyncGraphScrolling As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents uiIterationPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiMnuTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuSetGain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuRunSwarm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuTrimCurveStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiExciterType As MainLibrary.EZComboBox
    Private WithEvents uiTmrSimulation As System.Windows.Forms.Timer
    Private WithEvents uiMonitor As System.Windows.Forms.Timer
    Friend WithEvents tmrDelay As System.Windows.Forms.Timer
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
End Class
