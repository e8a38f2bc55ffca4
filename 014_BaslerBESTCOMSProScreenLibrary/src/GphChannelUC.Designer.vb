<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GphChannelUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GphChannelUC))
        Me.uiTS = New System.Windows.Forms.StatusStrip()
        Me.uiTSC1XText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1XVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1YText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC1YVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSSpacer1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2XText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2XVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2YText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSC2YVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSSpacer2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSDXText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSdXVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSDYText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSdYVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiTSSpacer3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiWindowSizeLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.uiWindowSize = New System.Windows.Forms.ToolStripDropDownButton()
        Me.uiTsSpacer4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.components = New System.ComponentModel.Container()
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiCursorPanel = New System.Windows.Forms.Panel()
        Me.uiC2Label = New System.Windows.Forms.Label()
        Me.uiC1Label = New System.Windows.Forms.Label()
        Me.uiTBPanel = New System.Windows.Forms.Panel()
        Me.uiTBCursor2 = New System.Windows.Forms.TrackBar()
        Me.uiTBCursor1 = New System.Windows.Forms.TrackBar()
        Me.uibtnC2Sel = New System.Windows.Forms.Button()
        Me.uibtnC1Sel = New System.Windows.Forms.Button()
        Me.uiMiddlePanel = New System.Windows.Forms.Panel()
        Me.uiGph = New ZedGraph.ZedGraphControl()
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.uiLabels = New System.Windows.Forms.Panel()
        Me.uiSelLabel = New System.Windows.Forms.PictureBox()
        Me.uiCollapseLabels = New System.Windows.Forms.PictureBox()
        Me.uiExpandLabels = New System.Windows.Forms.PictureBox()
        Me.uiVBarPanel = New System.Windows.Forms.Panel()
        Me.uiTBVScroll = New System.Windows.Forms.TrackBar()
        Me.uiGphTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ADDHEREToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiTS.SuspendLayout()
        Me.uiCursorPanel.SuspendLayout()
        Me.uiTBPanel.SuspendLayout()
        CType(Me.uiTBCursor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiTBCursor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiMiddlePanel.SuspendLayout()
        Me.uiLabels.SuspendLayout()
        CType(Me.uiSelLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCollapseLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiExpandLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiVBarPanel.SuspendLayout()
        CType(Me.uiTBVScroll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiTS
        '
        resources.ApplyResources(Me.uiTS, "uiTS")
        Me.uiTS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiTSC1XText, Me.uiTSC1XVal, Me.uiTSC1YText, Me.uiTSC1YVal, Me.uiTSSpacer1, Me.uiTSC2XText, Me.uiTSC2XVal, Me.uiTSC2YText, Me.uiTSC2YVal, Me.uiTSSpacer2, Me.uiTSDXText, Me.uiTSdXVal, Me.uiTSDYText, Me.uiTSdYVal, Me.uiTSSpacer3, Me.uiWindowSizeLabel, Me.uiWindowSize, Me.uiTsSpacer4})
        Me.uiTS.Name = "uiTS"
        '
        'uiTSC1XText
        '
        resources.ApplyResources(Me.uiTSC1XText, "uiTSC1XText")
        Me.uiTSC1XText.Name = "uiTSC1XText"
        '
        'uiTSC1XVal
        '
        resources.ApplyResources(Me.uiTSC1XVal, "uiTSC1XVal")
        Me.uiTSC1XVal.Name = "uiTSC1XVal"
        '
        'uiTSC1YText
        '
        Me.uiTSC1YText.BorderSides = CType(System.Windows.Forms.ToolStripStatusLabelBorderSides.Left, System.Windows.Forms.ToolStripStatusLabelBorderSides)
        resources.ApplyResources(Me.uiTSC1YText, "uiTSC1YText")
        Me.uiTSC1YText.Name = "uiTSC1YText"
        '
        'uiTSC1YVal
        '
        resources.ApplyResources(Me.uiTSC1YVal, "uiTSC1YVal")
        Me.uiTSC1YVal.Name = "uiTSC1YVal"
        '
        'uiTSSpacer1
        '
        Me.uiTSSpacer1.Name = "uiTSSpacer1"
        resources.ApplyResources(Me.uiTSSpacer1, "uiTSSpacer1")
        '
        'uiTSC2XText
        '
        resources.ApplyResources(Me.uiTSC2XText, "uiTSC2XText")
        Me.uiTSC2XText.Name = "uiTSC2XText"
        '
        'uiTSC2XVal
        '
        resources.ApplyResources(Me.uiTSC2XVal, "uiTSC2XVal")
        Me.uiTSC2XVal.Name = "uiTSC2XVal"
        '
        'uiTSC2YText
        '
        Me.uiTSC2YText.BorderSides = CType(System.Windows.Forms.ToolStripStatusLabelBorderSides.Left, System.Windows.Forms.ToolStripStatusLabelBorderSides)
        resources.ApplyResources(Me.uiTSC2YText, "uiTSC2YText")
        Me.uiTSC2YText.Name = "uiTSC2YText"
        '
        'uiTSC2YVal
        '
        resources.ApplyResources(Me.uiTSC2YVal, "uiTSC2YVal")
        Me.uiTSC2YVal.Name = "uiTSC2YVal"
        '
        'uiTSSpacer2
        '
        Me.uiTSSpacer2.Name = "uiTSSpacer2"
        resources.ApplyResources(Me.uiTSSpacer2, "uiTSSpacer2")
        Me.uiTSSpacer2.Tag = "    "
        '
        'uiTSDXText
        '
        resources.ApplyResources(Me.uiTSDXText, "uiTSDXText")
        Me.uiTSDXText.Name = "uiTSDXText"
        '
        'uiTSdXVal
        '
        resources.ApplyResources(Me.uiTSdXVal, "uiTSdXVal")
        Me.uiTSdXVal.Name = "uiTSdXVal"
        '
        'uiTSDYText
        '
        Me.uiTSDYText.BorderSides = CType(System.Windows.Forms.ToolStripStatusLabelBorderSides.Left, System.Windows.Forms.ToolStripStatusLabelBorderSides)
        resources.ApplyResources(Me.uiTSDYText, "uiTSDYText")
        Me.uiTSDYText.Name = "uiTSDYText"
        '
        'uiTSdYVal
        '
        resources.ApplyResources(Me.uiTSdYVal, "uiTSdYVal")
        Me.uiTSdYVal.Name = "uiTSdYVal"
        '
        'uiTSSpacer3
        '
        Me.uiTSSpacer3.Name = "uiTSSpacer3"
        resources.ApplyResources(Me.uiTSSpacer3, "uiTSSpacer3")
        '
        'uiWindowSizeLabel
        '
        Me.uiWindowSizeLabel.BorderSides = CType(System.Windows.Forms.ToolStripStatusLabelBorderSides.Left, System.Windows.Forms.ToolStripStatusLabelBorderSides)
        resources.ApplyResources(Me.uiWindowSizeLabel, "uiWindowSizeLabel")
        Me.uiWindowSizeLabel.Name = "uiWindowSizeLabel"
        '
        'uiWindowSize
        '
        Me.uiWindowSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.uiWindowSize, "uiWindowSize")
        Me.uiWindowSize.Name = "uiWindowSize"
        '
        'uiTsSpacer4
        '
        Me.uiTsSpacer4.Name = "uiTsSpacer4"
        resources.ApplyResources(Me.uiTsSpacer4, "uiTsSpacer4")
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
        Me.uiTBCursor2.BackColor = System.Drawing.Color.DarkGray
        Me.uiTBCursor2.LargeChange = 10
        Me.uiTBCursor2.Maximum = 100
        Me.uiTBCursor2.Name = "uiTBCursor2"
        Me.uiTBCursor2.TickFrequency = 10
        Me.uiTBCursor2.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uiTBCursor1
        '
        resources.ApplyResources(Me.uiTBCursor1, "uiTBCursor1")
        Me.uiTBCursor1.BackColor = System.Drawing.Color.DarkGray
        Me.uiTBCursor1.Name = "uiTBCursor1"
        Me.uiTBCursor1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uibtnC2Sel
        '
        Me.uibtnC2Sel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uibtnC2Sel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        resources.ApplyResources(Me.uibtnC2Sel, "uibtnC2Sel")
        Me.uibtnC2Sel.Name = "uibtnC2Sel"
        Me.uibtnC2Sel.UseVisualStyleBackColor = False
        '
        'uibtnC1Sel
        '
        Me.uibtnC1Sel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uibtnC1Sel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        resources.ApplyResources(Me.uibtnC1Sel, "uibtnC1Sel")
        Me.uibtnC1Sel.Name = "uibtnC1Sel"
        Me.uibtnC1Sel.UseVisualStyleBackColor = False
        '
        'uiMiddlePanel
        '
        Me.uiMiddlePanel.Controls.Add(Me.uiGph)
        Me.uiMiddlePanel.Controls.Add(Me.SplitterControl1)
        Me.uiMiddlePanel.Controls.Add(Me.uiLabels)
        Me.uiMiddlePanel.Controls.Add(Me.uiVBarPanel)
        resources.ApplyResources(Me.uiMiddlePanel, "uiMiddlePanel")
        Me.uiMiddlePanel.Name = "uiMiddlePanel"
        '
        'uiGph
        '
        Me.uiGph.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiGph, "uiGph")
        Me.uiGph.EditModifierKeys = System.Windows.Forms.Keys.None
        Me.uiGph.IsEnableHPan = False
        Me.uiGph.IsEnableHZoom = False
        Me.uiGph.IsEnableVPan = False
        Me.uiGph.IsEnableVZoom = False
        Me.uiGph.Name = "uiGph"
        Me.uiGph.ScrollGrace = 0R
        Me.uiGph.ScrollMaxX = 0R
        Me.uiGph.ScrollMaxY = 0R
        Me.uiGph.ScrollMaxY2 = 0R
        Me.uiGph.ScrollMinX = 0R
        Me.uiGph.ScrollMinY = 0R
        Me.uiGph.ScrollMinY2 = 0R
        '
        'SplitterControl1
        '
        resources.ApplyResources(Me.SplitterControl1, "SplitterControl1")
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.TabStop = False
        '
        'uiLabels
        '
        Me.uiLabels.BackColor = System.Drawing.Color.DimGray
        Me.uiLabels.Controls.Add(Me.uiSelLabel)
        Me.uiLabels.Controls.Add(Me.uiCollapseLabels)
        Me.uiLabels.Controls.Add(Me.uiExpandLabels)
        resources.ApplyResources(Me.uiLabels, "uiLabels")
        Me.uiLabels.Name = "uiLabels"
        '
        'uiSelLabel
        '
        resources.ApplyResources(Me.uiSelLabel, "uiSelLabel")
        Me.uiSelLabel.Name = "uiSelLabel"
        Me.uiSelLabel.TabStop = False
        '
        'uiCollapseLabels
        '
        resources.ApplyResources(Me.uiCollapseLabels, "uiCollapseLabels")
        Me.uiCollapseLabels.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.uiCollapseLabels.Name = "uiCollapseLabels"
        Me.uiCollapseLabels.TabStop = False
        '
        'uiExpandLabels
        '
        Me.uiExpandLabels.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.uiExpandLabels, "uiExpandLabels")
        Me.uiExpandLabels.Name = "uiExpandLabels"
        Me.uiExpandLabels.TabStop = False
        '
        'uiVBarPanel
        '
        Me.uiVBarPanel.BackColor = System.Drawing.Color.DarkGray
        Me.uiVBarPanel.Controls.Add(Me.uiTBVScroll)
        resources.ApplyResources(Me.uiVBarPanel, "uiVBarPanel")
        Me.uiVBarPanel.Name = "uiVBarPanel"
        '
        'uiTBVScroll
        '
        resources.ApplyResources(Me.uiTBVScroll, "uiTBVScroll")
        Me.uiTBVScroll.BackColor = System.Drawing.Color.DarkGray
        Me.uiTBVScroll.Name = "uiTBVScroll"
        Me.uiTBVScroll.TickStyle = System.Windows.Forms.TickStyle.None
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
        'GphChannelUC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiMiddlePanel)
        Me.Controls.Add(Me.uiCursorPanel)
        Me.Controls.Add(Me.uiTS)
        Me.Name = "GphChannelUC"
        Me.uiTS.ResumeLayout(False)
        Me.uiTS.PerformLayout()
        Me.uiCursorPanel.ResumeLayout(False)
        Me.uiCursorPanel.PerformLayout()
        Me.uiTBPanel.ResumeLayout(False)
        CType(Me.uiTBCursor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiTBCursor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiMiddlePanel.ResumeLayout(False)
        Me.uiLabels.ResumeLayout(False)
        CType(Me.uiSelLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiCollapseLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiExpandLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiVBarPanel.ResumeLayout(False)
        CType(Me.uiTBVScroll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiTS As System.Windows.Forms.StatusStrip
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiCursorPanel As System.Windows.Forms.Panel
    Friend WithEvents uiTBPanel As System.Windows.Forms.Panel
    Friend WithEvents uiTBCursor2 As System.Windows.Forms.TrackBar
    Friend WithEvents uiTBCursor1 As System.Windows.Forms.TrackBar
    Friend WithEvents uibtnC2Sel As System.Windows.Forms.Button
    Friend WithEvents uibtnC1Sel As System.Windows.Forms.Button
    Friend WithEvents uiMiddlePanel As System.Windows.Forms.Panel
    Friend WithEvents uiVBarPanel As System.Windows.Forms.Panel
    Friend WithEvents uiTBVScroll As System.Windows.Forms.TrackBar
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents uiLabels As System.Windows.Forms.Panel
    Friend WithEvents uiCollapseLabels As System.Windows.Forms.PictureBox
    Friend WithEvents uiExpandLabels As System.Windows.Forms.PictureBox
    Friend WithEvents uiGphTimer As System.Windows.Forms.Timer
    Friend WithEvents uiC2Label As System.Windows.Forms.Label
    Friend WithEvents uiC1Label As System.Windows.Forms.Label
    Friend WithEvents ADDHEREToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiGph As ZedGraph.ZedGraphControl
    Private WithEvents uiTSC2YVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSDXText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSdXVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSDYText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSdYVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1XText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1XVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1YText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC1YVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2XText As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2XVal As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSC2YText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents uiTsSpacer4 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSSpacer1 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSSpacer2 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiTSSpacer3 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiWindowSizeLabel As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents uiWindowSize As System.Windows.Forms.ToolStripDropDownButton
    Private WithEvents uiSelLabel As System.Windows.Forms.PictureBox

End Class
