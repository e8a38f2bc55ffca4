Partial Class EZMeterValue
    Inherits Basler.BESTCOMSPro.MainLibrary.EZMeterTextBase

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterValue))
        Me.uiValue = New System.Windows.Forms.Label()
        Me.uiUnit = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiValue
        '
        Me.uiValue.BackColor = System.Drawing.Color.Black
        Me.uiValue.ForeColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.uiValue, "uiValue")
        Me.uiValue.Name = "uiValue"
        '
        'uiUnit
        '
        Me.uiUnit.ForeColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.uiUnit, "uiUnit")
        Me.uiUnit.Name = "uiUnit"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiValue)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiUnit)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'EZMeterValue
        '
        Me.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me, "$this")
        Me.Name = "EZMeterValue"
        Me.Controls.SetChildIndex(Me.FlowLayoutPanel1, 0)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiUnit As System.Windows.Forms.Label
    Private WithEvents uiValue As System.Windows.Forms.Label

End Class
