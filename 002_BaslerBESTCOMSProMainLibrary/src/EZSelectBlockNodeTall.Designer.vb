<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZSelectBlockNodeTall
    Inherits Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeBase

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZSelectBlockNodeTall))
        Me.uiImages = New System.Windows.Forms.ImageList(Me.components)
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiView = New System.Windows.Forms.Button()
        Me.uiEZBlockList = New Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeComboBox()
        Me.uiCaption = New System.Windows.Forms.Label()
        Me.uiManualPanel = New System.Windows.Forms.Panel()
        Me.uiManual = New System.Windows.Forms.TextBox()
        Me.uiMoreBlockPort = New System.Windows.Forms.Button()
        Me.uiManualPanel.SuspendLayout
        Me.SuspendLayout
        '
        'uiImages
        '
        Me.uiImages.ImageStream = CType(resources.GetObject("uiImages.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.uiImages.TransparentColor = System.Drawing.Color.Transparent
        Me.uiImages.Images.SetKeyName(0, "textbox.png")
        Me.uiImages.Images.SetKeyName(1, "combobox16.png")
        '
        'uiView
        '
        resources.ApplyResources(Me.uiView, "uiView")
        Me.uiView.BackColor = System.Drawing.SystemColors.Control
        Me.uiView.FlatAppearance.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.uiView.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.uiView.ImageList = Me.uiImages
        Me.uiView.Name = "uiView"
        Me.uiToolTip.SetToolTip(Me.uiView, resources.GetString("uiView.ToolTip"))
        Me.uiView.UseVisualStyleBackColor = false
        '
        'uiEZBlockList
        '
        resources.ApplyResources(Me.uiEZBlockList, "uiEZBlockList")
        Me.uiEZBlockList.Name = "uiEZBlockList"
        Me.uiEZBlockList.Prop_DataTypeFmt = Nothing
        Me.uiEZBlockList.ShowCaption = false
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.Name = "uiCaption"
        '
        'uiManualPanel
        '
        resources.ApplyResources(Me.uiManualPanel, "uiManualPanel")
        Me.uiManualPanel.Controls.Add(Me.uiManual)
        Me.uiManualPanel.Controls.Add(Me.uiMoreBlockPort)
        Me.uiManualPanel.Name = "uiManualPanel"
        '
        'uiManual
        '
        resources.ApplyResources(Me.uiManual, "uiManual")
        Me.uiManual.BackColor = System.Drawing.Color.White
        Me.uiManual.Name = "uiManual"
        Me.uiManual.ReadOnly = true
        '
        'uiMoreBlockPort
        '
        resources.ApplyResources(Me.uiMoreBlockPort, "uiMoreBlockPort")
        Me.uiMoreBlockPort.Name = "uiMoreBlockPort"
        Me.uiMoreBlockPort.UseVisualStyleBackColor = true
        '
        'EZSelectBlockNodeTall
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.uiManualPanel)
        Me.Controls.Add(Me.uiCaption)
        Me.Controls.Add(Me.uiEZBlockList)
        Me.Controls.Add(Me.uiView)
        resources.ApplyResources(Me, "$this")
        Me.MinimumSize = New System.Drawing.Size(200, 0)
        Me.Name = "EZSelectBlockNodeTall"
        Me.Controls.SetChildIndex(Me.uiView, 0)
        Me.Controls.SetChildIndex(Me.uiEZBlockList, 0)
        Me.Controls.SetChildIndex(Me.uiCaption, 0)
        Me.Controls.SetChildIndex(Me.uiManualPanel, 0)
        Me.uiManualPanel.ResumeLayout(false)
        Me.uiManualPanel.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents uiImages As System.Windows.Forms.ImageList
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiEZBlockList As EZSelectBlockNodeComboBox
    Friend WithEvents uiView As System.Windows.Forms.Button
    Friend WithEvents uiCaption As System.Windows.Forms.Label
    Friend WithEvents uiManualPanel As System.Windows.Forms.Panel
    Friend WithEvents uiManual As System.Windows.Forms.TextBox
    Friend WithEvents uiMoreBlockPort As System.Windows.Forms.Button

End Class
