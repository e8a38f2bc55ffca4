<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GphChannelHeaderUC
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GphChannelHeaderUC))
		Me.uiSelChannelPanel = New System.Windows.Forms.Panel
		Me.uiFlowTop = New System.Windows.Forms.FlowLayoutPanel
		Me.uilblSelectedChannel = New System.Windows.Forms.Label
		Me.txtSelectedChannelID = New System.Windows.Forms.TextBox
		Me.txtSelectedChannel = New System.Windows.Forms.TextBox
		Me.uiSelectChannel = New System.Windows.Forms.PictureBox
		Me.uilblSelectedChannelScale = New System.Windows.Forms.Label
		Me.uiTBSelChannelZoom = New System.Windows.Forms.TrackBar
		Me.uiLblZoomFactor = New System.Windows.Forms.Label
		Me.uiZoomFactor = New System.Windows.Forms.ComboBox
		Me.uiTimeInfoPanel = New System.Windows.Forms.Panel
		Me.uiDateInfoPanel = New System.Windows.Forms.Panel
		Me.uiFlowBottom = New System.Windows.Forms.FlowLayoutPanel
		Me.uiDataStartLabel = New System.Windows.Forms.Label
		Me.uiDataStart = New System.Windows.Forms.Label
		Me.uiDataEndLabel = New System.Windows.Forms.Label
		Me.uiDataEnd = New System.Windows.Forms.Label
		Me.uilblWindowStart = New System.Windows.Forms.Label
		Me.uiWindowStart = New System.Windows.Forms.Label
		Me.uilblWindowEnd = New System.Windows.Forms.Label
		Me.uiWindowEnd = New System.Windows.Forms.Label
		Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
		Me.uiSelChannelPanel.SuspendLayout()
		Me.uiFlowTop.SuspendLayout()
		CType(Me.uiSelectChannel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uiTBSelChannelZoom, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.uiTimeInfoPanel.SuspendLayout()
		Me.uiDateInfoPanel.SuspendLayout()
		Me.uiFlowBottom.SuspendLayout()
		Me.SuspendLayout()
		'
		'uiSelChannelPanel
		'
		Me.uiSelChannelPanel.BackColor = System.Drawing.SystemColors.Control
		Me.uiSelChannelPanel.Controls.Add(Me.uiFlowTop)
		Me.uiSelChannelPanel.Controls.Add(Me.uiTimeInfoPanel)
		resources.ApplyResources(Me.uiSelChannelPanel, "uiSelChannelPanel")
		Me.uiSelChannelPanel.Name = "uiSelChannelPanel"
		'
		'uiFlowTop
		'
		resources.ApplyResources(Me.uiFlowTop, "uiFlowTop")
		Me.uiFlowTop.Controls.Add(Me.uilblSelectedChannel)
		Me.uiFlowTop.Controls.Add(Me.txtSelectedChannelID)
		Me.uiFlowTop.Controls.Add(Me.txtSelectedChannel)
		Me.uiFlowTop.Controls.Add(Me.uiSelectChannel)
		Me.uiFlowTop.Controls.Add(Me.uilblSelectedChannelScale)
		Me.uiFlowTop.Controls.Add(Me.uiTBSelChannelZoom)
		Me.uiFlowTop.Controls.Add(Me.uiLblZoomFactor)
		Me.uiFlowTop.Controls.Add(Me.uiZoomFactor)
		Me.uiFlowTop.Name = "uiFlowTop"
		'
		'uilblSelectedChannel
		'
		resources.ApplyResources(Me.uilblSelectedChannel, "uilblSelectedChannel")
		Me.uilblSelectedChannel.Name = "uilblSelectedChannel"
		'
		'txtSelectedChannelID
		'
		Me.txtSelectedChannelID.BackColor = System.Drawing.Color.WhiteSmoke
		resources.ApplyResources(Me.txtSelectedChannelID, "txtSelectedChannelID")
		Me.txtSelectedChannelID.Name = "txtSelectedChannelID"
		Me.txtSelectedChannelID.ReadOnly = True
		'
		'txtSelectedChannel
		'
		resources.ApplyResources(Me.txtSelectedChannel, "txtSelectedChannel")
		Me.txtSelectedChannel.Name = "txtSelectedChannel"
		'
		'uiSelectChannel
		'
		resources.ApplyResources(Me.uiSelectChannel, "uiSelectChannel")
		Me.uiSelectChannel.Name = "uiSelectChannel"
		Me.uiSelectChannel.TabStop = False
		'
		'uilblSelectedChannelScale
		'
		resources.ApplyResources(Me.uilblSelectedChannelScale, "uilblSelectedChannelScale")
		Me.uilblSelectedChannelScale.Name = "uilblSelectedChannelScale"
		'
		'uiTBSelChannelZoom
		'
		resources.ApplyResources(Me.uiTBSelChannelZoom, "uiTBSelChannelZoom")
		Me.uiTBSelChannelZoom.Maximum = 100
		Me.uiTBSelChannelZoom.Name = "uiTBSelChannelZoom"
		Me.uiTBSelChannelZoom.TickFrequency = 50
		'
		'uiLblZoomFactor
		'
		resources.ApplyResources(Me.uiLblZoomFactor, "uiLblZoomFactor")
		Me.uiLblZoomFactor.Name = "uiLblZoomFactor"
		'
		'uiZoomFactor
		'
		Me.uiZoomFactor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		resources.ApplyResources(Me.uiZoomFactor, "uiZoomFactor")
		Me.uiZoomFactor.FormattingEnabled = True
		Me.uiZoomFactor.Name = "uiZoomFactor"
		'
		'uiTimeInfoPanel
		'
		resources.ApplyResources(Me.uiTimeInfoPanel, "uiTimeInfoPanel")
		Me.uiTimeInfoPanel.Controls.Add(Me.uiDateInfoPanel)
		Me.uiTimeInfoPanel.Name = "uiTimeInfoPanel"
		'
		'uiDateInfoPanel
		'
		resources.ApplyResources(Me.uiDateInfoPanel, "uiDateInfoPanel")
		Me.uiDateInfoPanel.BackColor = System.Drawing.Color.Gainsboro
		Me.uiDateInfoPanel.Controls.Add(Me.uiFlowBottom)
		Me.uiDateInfoPanel.Name = "uiDateInfoPanel"
		'
		'uiFlowBottom
		'
		resources.ApplyResources(Me.uiFlowBottom, "uiFlowBottom")
		Me.uiFlowBottom.BackColor = System.Drawing.Color.Gainsboro
		Me.uiFlowBottom.Controls.Add(Me.uiDataStartLabel)
		Me.uiFlowBottom.Controls.Add(Me.uiDataStart)
		Me.uiFlowBottom.Controls.Add(Me.uiDataEndLabel)
		Me.uiFlowBottom.Controls.Add(Me.uiDataEnd)
		Me.uiFlowBottom.Controls.Add(Me.uilblWindowStart)
		Me.uiFlowBottom.Controls.Add(Me.uiWindowStart)
		Me.uiFlowBottom.Controls.Add(Me.uilblWindowEnd)
		Me.uiFlowBottom.Controls.Add(Me.uiWindowEnd)
		Me.uiFlowBottom.Name = "uiFlowBottom"
		'
		'uiDataStartLabel
		'
		resources.ApplyResources(Me.uiDataStartLabel, "uiDataStartLabel")
		Me.uiDataStartLabel.Name = "uiDataStartLabel"
		'
		'uiDataStart
		'
		resources.ApplyResources(Me.uiDataStart, "uiDataStart")
		Me.uiDataStart.Name = "uiDataStart"
		'
		'uiDataEndLabel
		'
		resources.ApplyResources(Me.uiDataEndLabel, "uiDataEndLabel")
		Me.uiDataEndLabel.Name = "uiDataEndLabel"
		'
		'uiDataEnd
		'
		resources.ApplyResources(Me.uiDataEnd, "uiDataEnd")
		Me.uiDataEnd.Name = "uiDataEnd"
		'
		'uilblWindowStart
		'
		resources.ApplyResources(Me.uilblWindowStart, "uilblWindowStart")
		Me.uilblWindowStart.Name = "uilblWindowStart"
		'
		'uiWindowStart
		'
		resources.ApplyResources(Me.uiWindowStart, "uiWindowStart")
		Me.uiWindowStart.Name = "uiWindowStart"
		'
		'uilblWindowEnd
		'
		resources.ApplyResources(Me.uilblWindowEnd, "uilblWindowEnd")
		Me.uilblWindowEnd.Name = "uilblWindowEnd"
		'
		'uiWindowEnd
		'
		resources.ApplyResources(Me.uiWindowEnd, "uiWindowEnd")
		Me.uiWindowEnd.Name = "uiWindowEnd"
		'
		'GphChannelHeaderUC
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.uiSelChannelPanel)
		Me.Name = "GphChannelHeaderUC"
		Me.uiSelChannelPanel.ResumeLayout(False)
		Me.uiFlowTop.ResumeLayout(False)
		Me.uiFlowTop.PerformLayout()
		CType(Me.uiSelectChannel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uiTBSelChannelZoom, System.ComponentModel.ISupportInitialize).EndInit()
		Me.uiTimeInfoPanel.ResumeLayout(False)
		Me.uiDateInfoPanel.ResumeLayout(False)
		Me.uiFlowBottom.ResumeLayout(False)
		Me.uiFlowBottom.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents uiSelChannelPanel As System.Windows.Forms.Panel
    Friend WithEvents uiLblZoomFactor As System.Windows.Forms.Label
    Friend WithEvents uiTBSelChannelZoom As System.Windows.Forms.TrackBar
    Friend WithEvents uiTimeInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents uiWindowEnd As System.Windows.Forms.Label
    Friend WithEvents uiWindowStart As System.Windows.Forms.Label
    Friend WithEvents uilblWindowEnd As System.Windows.Forms.Label
    Friend WithEvents uilblWindowStart As System.Windows.Forms.Label
    Friend WithEvents uiDateInfoPanel As System.Windows.Forms.Panel
    Friend WithEvents uiDataEnd As System.Windows.Forms.Label
    Friend WithEvents uiDataEndLabel As System.Windows.Forms.Label
    Friend WithEvents uiDataStartLabel As System.Windows.Forms.Label
    Friend WithEvents txtSelectedChannelID As System.Windows.Forms.TextBox
	Friend WithEvents uiSelectChannel As System.Windows.Forms.PictureBox
	Friend WithEvents txtSelectedChannel As System.Windows.Forms.TextBox
	Friend WithEvents uilblSelectedChannelScale As System.Windows.Forms.Label
	Friend WithEvents uiZoomFactor As System.Windows.Forms.ComboBox
	Friend WithEvents uilblSelectedChannel As System.Windows.Forms.Label
    Friend WithEvents uiFlowTop As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiFlowBottom As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiDataStart As System.Windows.Forms.Label
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip

End Class
