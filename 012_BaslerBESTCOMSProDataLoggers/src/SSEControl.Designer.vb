<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SSEControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SSEControl))
        Me.uiTS = New System.Windows.Forms.StatusStrip()
        Me.uiTSC1GainText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1GainVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1PhaseText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1PhaseVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1FreqText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1FreqVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2GainText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2GainVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2PhaseText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2PhaseVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2FreqText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2FreqVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSSpacer3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiPanelCursor = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiFlowHeader = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblC1GainText = New System.Windows.Forms.Label()
        Me.lblC2GainVal = New System.Windows.Forms.Label()
        Me.lblC1GainVal = New System.Windows.Forms.Label()
        Me.lblC2PhaseText = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblC2GainText = New System.Windows.Forms.Label()
        Me.lblC2PhaseVal = New System.Windows.Forms.Label()
        Me.lblC1PhaseText = New System.Windows.Forms.Label()
        Me.lblC2FreqText = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblC1Title = New System.Windows.Forms.Label()
        Me.lblC1Name = New System.Windows.Forms.Label()
        Me.lblC2FreqVal = New System.Windows.Forms.Label()
        Me.lblC1PhaseVal = New System.Windows.Forms.Label()
        Me.lblC1FreqVal = New System.Windows.Forms.Label()
        Me.lblC1FreqText = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblC2Title = New System.Windows.Forms.Label()
        Me.lblC2Name = New System.Windows.Forms.Label()
        Me.uiFlowLineOptions = New System.Windows.Forms.FlowLayoutPanel()
        Me.uilblChannelOptions = New System.Windows.Forms.Label()
        Me.uiLineOptions = New System.Windows.Forms.PictureBox()
        Me.uiCursorPanel = New System.Windows.Forms.Panel()
        Me.uiC2Label = New System.Windows.Forms.Label()
        Me.uiC1Label = New System.Windows.Forms.Label()
        Me.uiTBPanel = New System.Windows.Forms.Panel()
        Me.uiTBCursor2 = New Basler.BESTCOMSPro.DataLoggers.LogScaleTrackBar()
        Me.uiTBCursor1 = New Basler.BESTCOMSPro.DataLoggers.LogScaleTrackBar()
        Me.uibtnC2Sel = New System.Windows.Forms.Button()
        Me.uibtnC1Sel = New System.Windows.Forms.Button()
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiMiddlePanel = New System.Windows.Forms.Panel()
        Me.uiGph = New ZedGraph.ZedGraphControl()
        Me.uiGphTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ADDHEREToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiTopPanel = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiTS.SuspendLayout()
        Me.uiPanelCursor.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiFlowHeader.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiFlowLineOptions.SuspendLayout()
        CType(Me.uiLineOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiCursorPanel.SuspendLayout()
        Me.uiTBPanel.SuspendLayout()
        CType(Me.uiTBCursor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiTBCursor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiMiddlePanel.SuspendLayout()
        Me.uiTopPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTS
        '
        resources.ApplyResources(Me.uiTS, "uiTS")
        Me.uiTS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiTSC1GainText, Me.uiTSC1GainVal, Me.uiTSC1PhaseText, Me.uiTSC1PhaseVal, Me.uiTSC1FreqText, Me.uiTSC1FreqVal, Me.ToolStripStatusLabel1, Me.uiTSC2GainText, Me.uiTSC2GainVal, Me.uiTSC2PhaseText, Me.uiTSC2PhaseVal, Me.uiTSC2FreqText, Me.uiTSC2FreqVal, Me.uiTSSpacer3})
        Me.uiTS.Name = "uiTS"
        Me.uiTS.SizingGrip = false
        '
        'uiTSC1GainText
        '
        Me.uiTSC1GainText.Name = "uiTSC1GainText"
        resources.ApplyResources(Me.uiTSC1GainText, "uiTSC1GainText")
        '
        'uiTSC1GainVal
        '
        Me.uiTSC1GainVal.Name = "uiTSC1GainVal"
        resources.ApplyResources(Me.uiTSC1GainVal, "uiTSC1GainVal")
        '
        'uiTSC1PhaseText
        '
        Me.uiTSC1PhaseText.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.uiTSC1PhaseText.Name = "uiTSC1PhaseText"
        resources.ApplyResources(Me.uiTSC1PhaseText, "uiTSC1PhaseText")
        '
        'uiTSC1PhaseVal
        '
        Me.uiTSC1PhaseVal.Name = "uiTSC1PhaseVal"
        resources.ApplyResources(Me.uiTSC1PhaseVal, "uiTSC1PhaseVal")
        '
        'uiTSC1FreqText
        '
        Me.uiTSC1FreqText.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.uiTSC1FreqText.Name = "uiTSC1FreqText"
        resources.ApplyResources(Me.uiTSC1FreqText, "uiTSC1FreqText")
        '
        'uiTSC1FreqVal
        '
        Me.uiTSC1FreqVal.Name = "uiTSC1FreqVal"
        resources.ApplyResources(Me.uiTSC1FreqVal, "uiTSC1FreqVal")
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'uiTSC2GainText
        '
        Me.uiTSC2GainText.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.uiTSC2GainText.Name = "uiTSC2GainText"
        resources.ApplyResources(Me.uiTSC2GainText, "uiTSC2GainText")
        '
        'uiTSC2GainVal
        '
        Me.uiTSC2GainVal.Name = "uiTSC2GainVal"
        resources.ApplyResources(Me.uiTSC2GainVal, "uiTSC2GainVal")
        '
        'uiTSC2PhaseText
        '
        Me.uiTSC2PhaseText.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.uiTSC2PhaseText.Name = "uiTSC2PhaseText"
        resources.ApplyResources(Me.uiTSC2PhaseText, "uiTSC2PhaseText")
        '
        'uiTSC2PhaseVal
        '
        Me.uiTSC2PhaseVal.Name = "uiTSC2PhaseVal"
        resources.ApplyResources(Me.uiTSC2PhaseVal, "uiTSC2PhaseVal")
        '
        'uiTSC2FreqText
        '
        Me.uiTSC2FreqText.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.uiTSC2FreqText.Name = "uiTSC2FreqText"
        resources.ApplyResources(Me.uiTSC2FreqText, "uiTSC2FreqText")
        '
        'uiTSC2FreqVal
        '
        Me.uiTSC2FreqVal.Name = "uiTSC2FreqVal"
        resources.ApplyResources(Me.uiTSC2FreqVal, "uiTSC2FreqVal")
        '
        'uiTSSpacer3
        '
        Me.uiTSSpacer3.Name = "uiTSSpacer3"
        resources.ApplyResources(Me.uiTSSpacer3, "uiTSSpacer3")
        '
        'uiPanelCursor
        '
        resources.ApplyResources(Me.uiPanelCursor, "uiPanelCursor")
        Me.uiPanelCursor.BackColor = System.Drawing.Color.Gainsboro
        Me.uiPanelCursor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.uiPanelCursor.Controls.Add(Me.TableLayoutPanel2)
        Me.uiPanelCursor.Name = "uiPanelCursor"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiFlowHeader, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC2GainVal, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC1GainVal, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC2PhaseText, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC2PhaseVal, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC1PhaseText, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC2FreqText, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel3, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC2FreqVal, 6, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC1PhaseVal, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC1FreqVal, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblC1FreqText, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel4, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiFlowHeader
        '
        resources.ApplyResources(Me.uiFlowHeader, "uiFlowHeader")
        Me.uiFlowHeader.Controls.Add(Me.lblC1GainText)
        Me.uiFlowHeader.Name = "uiFlowHeader"
        '
        'lblC1GainText
        '
        resources.ApplyResources(Me.lblC1GainText, "lblC1GainText")
        Me.lblC1GainText.Name = "lblC1GainText"
        '
        'lblC2GainVal
        '
        resources.ApplyResources(Me.lblC2GainVal, "lblC2GainVal")
        Me.lblC2GainVal.Name = "lblC2GainVal"
        '
        'lblC1GainVal
        '
        resources.ApplyResources(Me.lblC1GainVal, "lblC1GainVal")
        Me.lblC1GainVal.Name = "lblC1GainVal"
        '
        'lblC2PhaseText
        '
        resources.ApplyResources(Me.lblC2PhaseText, "lblC2PhaseText")
        Me.lblC2PhaseText.Name = "lblC2PhaseText"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.lblC2GainText)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'lblC2GainText
        '
        resources.ApplyResources(Me.lblC2GainText, "lblC2GainText")
        Me.lblC2GainText.Name = "lblC2GainText"
        '
        'lblC2PhaseVal
        '
        resources.ApplyResources(Me.lblC2PhaseVal, "lblC2PhaseVal")
        Me.lblC2PhaseVal.Name = "lblC2PhaseVal"
        '
        'lblC1PhaseText
        '
        resources.ApplyResources(Me.lblC1PhaseText, "lblC1PhaseText")
        Me.lblC1PhaseText.Name = "lblC1PhaseText"
        '
        'lblC2FreqText
        '
        resources.ApplyResources(Me.lblC2FreqText, "lblC2FreqText")
        Me.lblC2FreqText.Name = "lblC2FreqText"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.lblC1Title)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblC1Name)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'lblC1Title
        '
        resources.ApplyResources(Me.lblC1Title, "lblC1Title")
        Me.lblC1Title.Name = "lblC1Title"
        '
        'lblC1Name
        '
        resources.ApplyResources(Me.lblC1Name, "lblC1Name")
        Me.lblC1Name.Name = "lblC1Name"
        '
        'lblC2FreqVal
        '
        resources.ApplyResources(Me.lblC2FreqVal, "lblC2FreqVal")
        Me.lblC2FreqVal.Name = "lblC2FreqVal"
        '
        'lblC1PhaseVal
        '
        resources.ApplyResources(Me.lblC1PhaseVal, "lblC1PhaseVal")
        Me.lblC1PhaseVal.Name = "lblC1PhaseVal"
        '
        'lblC1FreqVal
        '
        resources.ApplyResources(Me.lblC1FreqVal, "lblC1FreqVal")
        Me.lblC1FreqVal.Name = "lblC1FreqVal"
        '
        'lblC1FreqText
        '
        resources.ApplyResources(Me.lblC1FreqText, "lblC1FreqText")
        Me.lblC1FreqText.Name = "lblC1FreqText"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.lblC2Title)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblC2Name)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'lblC2Title
        '
        resources.ApplyResources(Me.lblC2Title, "lblC2Title")
        Me.lblC2Title.Name = "lblC2Title"
        '
        'lblC2Name
        '
        resources.ApplyResources(Me.lblC2Name, "lblC2Name")
        Me.lblC2Name.Name = "lblC2Name"
        '
        'uiFlowLineOptions
        '
        resources.ApplyResources(Me.uiFlowLineOptions, "uiFlowLineOptions")
        Me.uiFlowLineOptions.Controls.Add(Me.uilblChannelOptions)
        Me.uiFlowLineOptions.Controls.Add(Me.uiLineOptions)
        Me.uiFlowLineOptions.Name = "uiFlowLineOptions"
        '
        'uilblChannelOptions
        '
        resources.ApplyResources(Me.uilblChannelOptions, "uilblChannelOptions")
        Me.uilblChannelOptions.Name = "uilblChannelOptions"
        '
        'uiLineOptions
        '
        resources.ApplyResources(Me.uiLineOptions, "uiLineOptions")
        Me.uiLineOptions.Name = "uiLineOptions"
        Me.uiLineOptions.TabStop = false
        '
        'uiCursorPanel
        '
        Me.uiCursorPanel.BackColor = System.Drawing.Color.DarkGray
        Me.uiCursorPanel.Controls.Add(Me.uiC2Label)
        Me.uiCursorPanel.Controls.Add(Me.uiC1Label)
        Me.uiCursorPanel.Controls.Add(Me.uiTBPanel)
        Me.uiCursorPanel.Controls.Add(Me.uibtnC2Sel)
        Me.uiCursorPanel.Controls.Add(Me.uibtnC1Sel)
        resources.ApplyResources(Me.uiCursorPanel, "uiCursorPanel")
        Me.uiCursorPanel.Name = "uiCursorPanel"
        '
        'uiC2Label
        '
        resources.ApplyResources(Me.uiC2Label, "uiC2Label")
        Me.uiC2Label.Name = "uiC2Label"
        '
        'uiC1Label
        '
        resources.ApplyResources(Me.uiC1Label, "uiC1Label")
        Me.uiC1Label.Name = "uiC1Label"
        '
        'uiTBPanel
        '
        resources.ApplyResources(Me.uiTBPanel, "uiTBPanel")
        Me.uiTBPanel.BackColor = System.Drawing.Color.DarkGray
        Me.uiTBPanel.Controls.Add(Me.uiTBCursor2)
        Me.uiTBPanel.Controls.Add(Me.uiTBCursor1)
        Me.uiTBPanel.Name = "uiTBPanel"
        '
        'uiTBCursor2
        '
        resources.ApplyResources(Me.uiTBCursor2, "uiTBCursor2")
        Me.uiTBCursor2.Maximum = 100R
        Me.uiTBCursor2.Name = "uiTBCursor2"
        Me.uiTBCursor2.TickFrequency = 0
        Me.uiTBCursor2.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uiTBCursor1
        '
        resources.ApplyResources(Me.uiTBCursor1, "uiTBCursor1")
        Me.uiTBCursor1.Maximum = 100R
        Me.uiTBCursor1.Name = "uiTBCursor1"
        Me.uiTBCursor1.TickFrequency = 0
        Me.uiTBCursor1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uibtnC2Sel
        '
        Me.uibtnC2Sel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uibtnC2Sel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        resources.ApplyResources(Me.uibtnC2Sel, "uibtnC2Sel")
        Me.uibtnC2Sel.Name = "uibtnC2Sel"
        Me.uibtnC2Sel.UseVisualStyleBackColor = false
        '
        'uibtnC1Sel
        '
        Me.uibtnC1Sel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uibtnC1Sel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer), CType(CType(64,Byte),Integer))
        resources.ApplyResources(Me.uibtnC1Sel, "uibtnC1Sel")
        Me.uibtnC1Sel.Name = "uibtnC1Sel"
        Me.uibtnC1Sel.UseVisualStyleBackColor = false
        '
        'uiMiddlePanel
        '
        Me.uiMiddlePanel.Controls.Add(Me.uiGph)
        resources.ApplyResources(Me.uiMiddlePanel, "uiMiddlePanel")
        Me.uiMiddlePanel.Name = "uiMiddlePanel"
        '
        'uiGph
        '
        Me.uiGph.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiGph, "uiGph")
        Me.uiGph.EditModifierKeys = System.Windows.Forms.Keys.None
        Me.uiGph.IsEnableHPan = false
        Me.uiGph.IsEnableHZoom = false
        Me.uiGph.IsEnableVPan = false
        Me.uiGph.IsEnableVZoom = false
        Me.uiGph.Name = "uiGph"
        Me.uiGph.ScrollGrace = 0R
        Me.uiGph.ScrollMaxX = 0R
        Me.uiGph.ScrollMaxY = 0R
        Me.uiGph.ScrollMaxY2 = 0R
        Me.uiGph.ScrollMinX = 0R
        Me.uiGph.ScrollMinY = 0R
        Me.uiGph.ScrollMinY2 = 0R
        '
        'uiGphTimer
        '
        Me.uiGphTimer.Interval = 500
        '
        'ADDHEREToolStripMenuItem
        '
        Me.ADDHEREToolStripMenuItem.Name = "ADDHEREToolStripMenuItem"
        resources.ApplyResources(Me.ADDHEREToolStripMenuItem, "ADDHEREToolStripMenuItem")
        '
        'uiTopPanel
        '
        resources.ApplyResources(Me.uiTopPanel, "uiTopPanel")
        Me.uiTopPanel.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiTopPanel.Name = "uiTopPanel"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiPanelCursor)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiFlowLineOptions)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiTopPanel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMiddlePanel, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCursorPanel, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'SSEControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uiTS)
        Me.Name = "SSEControl"
        Me.uiTS.ResumeLayout(false)
        Me.uiTS.PerformLayout
        Me.uiPanelCursor.ResumeLayout(false)
        Me.uiPanelCursor.PerformLayout
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.uiFlowHeader.ResumeLayout(false)
        Me.uiFlowHeader.PerformLayout
        Me.FlowLayoutPanel2.ResumeLayout(false)
        Me.FlowLayoutPanel2.PerformLayout
        Me.FlowLayoutPanel3.ResumeLayout(false)
        Me.FlowLayoutPanel3.PerformLayout
        Me.FlowLayoutPanel4.ResumeLayout(false)
        Me.FlowLayoutPanel4.PerformLayout
        Me.uiFlowLineOptions.ResumeLayout(false)
        Me.uiFlowLineOptions.PerformLayout
        CType(Me.uiLineOptions, System.ComponentModel.ISupportInitialize).EndInit
        Me.uiCursorPanel.ResumeLayout(false)
        Me.uiCursorPanel.PerformLayout
        Me.uiTBPanel.ResumeLayout(false)
        CType(Me.uiTBCursor2, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiTBCursor1, System.ComponentModel.ISupportInitialize).EndInit
        Me.uiMiddlePanel.ResumeLayout(false)
        Me.uiTopPanel.ResumeLayout(false)
        Me.uiTopPanel.PerformLayout
        Me.FlowLayoutPanel1.ResumeLayout(false)
        Me.FlowLayoutPanel1.PerformLayout
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Private WithEvents uiGph As ZedGraph.ZedGraphControl
    Private WithEvents uiTS As System.Windows.Forms.StatusStrip
    Private WithEvents uiTSC1GainText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1GainVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1PhaseText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1PhaseVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1FreqText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1FreqVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2GainText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2GainVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2PhaseText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2PhaseVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2FreqText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2FreqVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSSpacer3 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiLineOptions As System.Windows.Forms.PictureBox
    Private WithEvents uilblChannelOptions As System.Windows.Forms.Label
    Private WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Private WithEvents uiCursorPanel As System.Windows.Forms.Panel
    Private WithEvents uiTBPanel As System.Windows.Forms.Panel
    Private WithEvents uibtnC2Sel As System.Windows.Forms.Button
    Private WithEvents uibtnC1Sel As System.Windows.Forms.Button
    Private WithEvents uiMiddlePanel As System.Windows.Forms.Panel
    Private WithEvents uiGphTimer As System.Windows.Forms.Timer
    Private WithEvents uiC2Label As System.Windows.Forms.Label
    Private WithEvents uiC1Label As System.Windows.Forms.Label
    Private WithEvents ADDHEREToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiPanelCursor As System.Windows.Forms.Panel
    Private WithEvents lblC1Name As System.Windows.Forms.Label
    Private WithEvents lblC1FreqVal As System.Windows.Forms.Label
    Private WithEvents lblC1FreqText As System.Windows.Forms.Label
    Private WithEvents lblC1PhaseVal As System.Windows.Forms.Label
    Private WithEvents lblC1PhaseText As System.Windows.Forms.Label
    Private WithEvents lblC1GainVal As System.Windows.Forms.Label
    Private WithEvents lblC1GainText As System.Windows.Forms.Label
    Private WithEvents uiFlowLineOptions As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFlowHeader As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTBCursor1 As LogScaleTrackBar
    Private WithEvents uiTBCursor2 As LogScaleTrackBar
    Private WithEvents lblC2Name As System.Windows.Forms.Label
    Private WithEvents lblC2GainText As System.Windows.Forms.Label
    Private WithEvents lblC2GainVal As System.Windows.Forms.Label
    Private WithEvents lblC2PhaseText As System.Windows.Forms.Label
    Private WithEvents lblC2PhaseVal As System.Windows.Forms.Label
    Private WithEvents lblC2FreqText As System.Windows.Forms.Label
    Private WithEvents lblC2FreqVal As System.Windows.Forms.Label
    Private WithEvents uiTopPanel As System.Windows.Forms.Panel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblC1Title As System.Windows.Forms.Label
    Private WithEvents lblC2Title As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
