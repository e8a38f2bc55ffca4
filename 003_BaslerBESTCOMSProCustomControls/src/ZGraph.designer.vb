<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZGraph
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZGraph))
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiPanelCursor = New System.Windows.Forms.FlowLayoutPanel
        Me.uiPanelCursor2 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiC2Label = New System.Windows.Forms.Label
        Me.uiCursor2 = New System.Windows.Forms.TrackBar
        Me.uiPanelCursor1 = New System.Windows.Forms.FlowLayoutPanel
        Me.uiC1Label = New System.Windows.Forms.Label
        Me.uiCursor1 = New System.Windows.Forms.TrackBar
        Me.uiGraphStatusPanel = New System.Windows.Forms.Panel
        Me.uiGph = New ZedGraph.ZedGraphControl
        Me.uiBottomPanel = New System.Windows.Forms.Panel
        Me.uiBottomTbl = New System.Windows.Forms.TableLayoutPanel
        Me.uiCoordinateFlow = New System.Windows.Forms.FlowLayoutPanel
        Me.uiChangeCursorDisplay = New System.Windows.Forms.PictureBox
        Me.uiXCoord = New System.Windows.Forms.Label
        Me.uiYCoord = New System.Windows.Forms.Label
        Me.uidxCoord = New System.Windows.Forms.Label
        Me.uidYCoord = New System.Windows.Forms.Label
        Me.uiXZoomPanel = New System.Windows.Forms.Panel
        Me.uiZoomReset = New System.Windows.Forms.PictureBox
        Me.uiXZoom = New System.Windows.Forms.TrackBar
        Me.uiPicZoom = New System.Windows.Forms.PictureBox
        Me.uiGphTimer = New System.Windows.Forms.Timer(Me.components)
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiPanelCursor.SuspendLayout()
        Me.uiPanelCursor2.SuspendLayout()
        CType(Me.uiCursor2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelCursor1.SuspendLayout()
        CType(Me.uiCursor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiGraphStatusPanel.SuspendLayout()
        Me.uiBottomPanel.SuspendLayout()
        Me.uiBottomTbl.SuspendLayout()
        Me.uiCoordinateFlow.SuspendLayout()
        CType(Me.uiChangeCursorDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiXZoomPanel.SuspendLayout()
        CType(Me.uiZoomReset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiXZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPicZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "popup-close.png")
        Me.imgList.Images.SetKeyName(1, "closewin.png")
        '
        'uiPanelCursor
        '
        resources.ApplyResources(Me.uiPanelCursor, "uiPanelCursor")
        Me.uiPanelCursor.BackColor = System.Drawing.Color.DarkGray
        Me.uiPanelCursor.Controls.Add(Me.uiPanelCursor1)
        Me.uiPanelCursor.Controls.Add(Me.uiPanelCursor2)
        Me.uiPanelCursor.Name = "uiPanelCursor"
        '
        'uiPanelCursor2
        '
        resources.ApplyResources(Me.uiPanelCursor2, "uiPanelCursor2")
        Me.uiPanelCursor2.Controls.Add(Me.uiC2Label)
        Me.uiPanelCursor2.Controls.Add(Me.uiCursor2)
        Me.uiPanelCursor2.Name = "uiPanelCursor2"
        '
        'uiC2Label
        '
        resources.ApplyResources(Me.uiC2Label, "uiC2Label")
        Me.uiC2Label.Name = "uiC2Label"
        Me.uiToolTip.SetToolTip(Me.uiC2Label, resources.GetString("uiC2Label.ToolTip"))
        '
        'uiCursor2
        '
        resources.ApplyResources(Me.uiCursor2, "uiCursor2")
        Me.uiCursor2.BackColor = System.Drawing.Color.DarkGray
        Me.uiCursor2.LargeChange = 10
        Me.uiCursor2.Maximum = 100
        Me.uiCursor2.Name = "uiCursor2"
        Me.uiCursor2.TickFrequency = 10
        Me.uiCursor2.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uiPanelCursor1
        '
        resources.ApplyResources(Me.uiPanelCursor1, "uiPanelCursor1")
        Me.uiPanelCursor1.Controls.Add(Me.uiC1Label)
        Me.uiPanelCursor1.Controls.Add(Me.uiCursor1)
        Me.uiPanelCursor1.Name = "uiPanelCursor1"
        '
        'uiC1Label
        '
        resources.ApplyResources(Me.uiC1Label, "uiC1Label")
        Me.uiC1Label.Name = "uiC1Label"
        Me.uiToolTip.SetToolTip(Me.uiC1Label, resources.GetString("uiC1Label.ToolTip"))
        '
        'uiCursor1
        '
        resources.ApplyResources(Me.uiCursor1, "uiCursor1")
        Me.uiCursor1.BackColor = System.Drawing.Color.DarkGray
        Me.uiCursor1.LargeChange = 10
        Me.uiCursor1.Maximum = 100
        Me.uiCursor1.Name = "uiCursor1"
        Me.uiCursor1.TickFrequency = 10
        Me.uiCursor1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uiGraphStatusPanel
        '
        Me.uiGraphStatusPanel.Controls.Add(Me.uiGph)
        Me.uiGraphStatusPanel.Controls.Add(Me.uiBottomPanel)
        resources.ApplyResources(Me.uiGraphStatusPanel, "uiGraphStatusPanel")
        Me.uiGraphStatusPanel.Name = "uiGraphStatusPanel"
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
        Me.uiGph.ScrollGrace = 0
        Me.uiGph.ScrollMaxX = 0
        Me.uiGph.ScrollMaxY = 0
        Me.uiGph.ScrollMaxY2 = 0
        Me.uiGph.ScrollMinX = 0
        Me.uiGph.ScrollMinY = 0
        Me.uiGph.ScrollMinY2 = 0
        '
        'uiBottomPanel
        '
        Me.uiBottomPanel.Controls.Add(Me.uiBottomTbl)
        resources.ApplyResources(Me.uiBottomPanel, "uiBottomPanel")
        Me.uiBottomPanel.Name = "uiBottomPanel"
        '
        'uiBottomTbl
        '
        resources.ApplyResources(Me.uiBottomTbl, "uiBottomTbl")
        Me.uiBottomTbl.Controls.Add(Me.uiCoordinateFlow, 0, 0)
        Me.uiBottomTbl.Controls.Add(Me.uiXZoomPanel, 1, 0)
        Me.uiBottomTbl.Name = "uiBottomTbl"
        '
        'uiCoordinateFlow
        '
        resources.ApplyResources(Me.uiCoordinateFlow, "uiCoordinateFlow")
        Me.uiCoordinateFlow.Controls.Add(Me.uiChangeCursorDisplay)
        Me.uiCoordinateFlow.Controls.Add(Me.uiXCoord)
        Me.uiCoordinateFlow.Controls.Add(Me.uiYCoord)
        Me.uiCoordinateFlow.Controls.Add(Me.uidxCoord)
        Me.uiCoordinateFlow.Controls.Add(Me.uidYCoord)
        Me.uiCoordinateFlow.Name = "uiCoordinateFlow"
        '
        'uiChangeCursorDisplay
        '
        Me.uiChangeCursorDisplay.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uiChangeCursorDisplay, "uiChangeCursorDisplay")
        Me.uiChangeCursorDisplay.Name = "uiChangeCursorDisplay"
        Me.uiChangeCursorDisplay.TabStop = False
        Me.uiToolTip.SetToolTip(Me.uiChangeCursorDisplay, resources.GetString("uiChangeCursorDisplay.ToolTip"))
        '
        'uiXCoord
        '
        resources.ApplyResources(Me.uiXCoord, "uiXCoord")
        Me.uiXCoord.BackColor = System.Drawing.SystemColors.Control
        Me.uiXCoord.Name = "uiXCoord"
        '
        'uiYCoord
        '
        resources.ApplyResources(Me.uiYCoord, "uiYCoord")
        Me.uiYCoord.BackColor = System.Drawing.SystemColors.Control
        Me.uiYCoord.Name = "uiYCoord"
        '
        'uidxCoord
        '
        resources.ApplyResources(Me.uidxCoord, "uidxCoord")
        Me.uidxCoord.BackColor = System.Drawing.SystemColors.Control
        Me.uidxCoord.Name = "uidxCoord"
        '
        'uidYCoord
        '
        resources.ApplyResources(Me.uidYCoord, "uidYCoord")
        Me.uidYCoord.BackColor = System.Drawing.SystemColors.Control
        Me.uidYCoord.Name = "uidYCoord"
        '
        'uiXZoomPanel
        '
        resources.ApplyResources(Me.uiXZoomPanel, "uiXZoomPanel")
        Me.uiXZoomPanel.BackColor = System.Drawing.SystemColors.Control
        Me.uiXZoomPanel.Controls.Add(Me.uiZoomReset)
        Me.uiXZoomPanel.Controls.Add(Me.uiXZoom)
        Me.uiXZoomPanel.Controls.Add(Me.uiPicZoom)
        Me.uiXZoomPanel.Name = "uiXZoomPanel"
        '
        'uiZoomReset
        '
        resources.ApplyResources(Me.uiZoomReset, "uiZoomReset")
        Me.uiZoomReset.Name = "uiZoomReset"
        Me.uiZoomReset.TabStop = False
        '
        'uiXZoom
        '
        resources.ApplyResources(Me.uiXZoom, "uiXZoom")
        Me.uiXZoom.LargeChange = 10
        Me.uiXZoom.Maximum = 100
        Me.uiXZoom.Name = "uiXZoom"
        Me.uiXZoom.TickFrequency = 10
        Me.uiXZoom.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'uiPicZoom
        '
        resources.ApplyResources(Me.uiPicZoom, "uiPicZoom")
        Me.uiPicZoom.Name = "uiPicZoom"
        Me.uiPicZoom.TabStop = False
        '
        'uiGphTimer
        '
        Me.uiGphTimer.Interval = 500
        '
        'ZGraph
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGraphStatusPanel)
        Me.Controls.Add(Me.uiPanelCursor)
        Me.Name = "ZGraph"
        Me.uiPanelCursor.ResumeLayout(False)
        Me.uiPanelCursor.PerformLayout()
        Me.uiPanelCursor2.ResumeLayout(False)
        Me.uiPanelCursor2.PerformLayout()
        CType(Me.uiCursor2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelCursor1.ResumeLayout(False)
        Me.uiPanelCursor1.PerformLayout()
        CType(Me.uiCursor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiGraphStatusPanel.ResumeLayout(False)
        Me.uiBottomPanel.ResumeLayout(False)
        Me.uiBottomTbl.ResumeLayout(False)
        Me.uiCoordinateFlow.ResumeLayout(False)
        Me.uiCoordinateFlow.PerformLayout()
        CType(Me.uiChangeCursorDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiXZoomPanel.ResumeLayout(False)
        CType(Me.uiZoomReset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiXZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPicZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents uiPanelCursor As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiCursor2 As System.Windows.Forms.TrackBar
    Friend WithEvents uiCursor1 As System.Windows.Forms.TrackBar
    Friend WithEvents uiGraphStatusPanel As System.Windows.Forms.Panel
    Friend WithEvents uiGphTimer As System.Windows.Forms.Timer
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiBottomPanel As System.Windows.Forms.Panel
    Friend WithEvents uiXZoomPanel As System.Windows.Forms.Panel
    Friend WithEvents uiPicZoom As System.Windows.Forms.PictureBox
    Friend WithEvents uiXZoom As System.Windows.Forms.TrackBar
    Friend WithEvents uiZoomReset As System.Windows.Forms.PictureBox
    Public WithEvents uiGph As ZedGraph.ZedGraphControl
    Friend WithEvents uiPanelCursor2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiPanelCursor1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiChangeCursorDisplay As System.Windows.Forms.PictureBox
    Friend WithEvents uidYCoord As System.Windows.Forms.Label
    Friend WithEvents uidxCoord As System.Windows.Forms.Label
    Friend WithEvents uiYCoord As System.Windows.Forms.Label
    Friend WithEvents uiXCoord As System.Windows.Forms.Label
    Friend WithEvents uiC2Label As System.Windows.Forms.Label
    Friend WithEvents uiC1Label As System.Windows.Forms.Label
    Friend WithEvents uiCoordinateFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiBottomTbl As System.Windows.Forms.TableLayoutPanel

End Class
