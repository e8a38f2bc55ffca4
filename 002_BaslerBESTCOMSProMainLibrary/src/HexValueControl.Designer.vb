Imports DevExpress.XtraEditors.Controls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HexValueControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing Then
                If _currAssignment IsNot Nothing Then _currAssignment.Dispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HexValueControl))
        Me.uiType = New DevExpress.XtraEditors.RadioGroup()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiValue = New DevExpress.XtraEditors.TextEdit()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.uiApplyLbl = New System.Windows.Forms.Label()
        CType(Me.uiType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiType
        '
        resources.ApplyResources(Me.uiType, "uiType")
        Me.uiType.Name = "uiType"
        Me.uiType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.uiType.Properties.Appearance.Options.UseBackColor = True
        Me.uiType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiType.Properties.Items"), resources.GetString("uiType.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiType.Properties.Items2"), resources.GetString("uiType.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiType.Properties.Items4"), resources.GetString("uiType.Properties.Items5")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiType.Properties.Items6"), resources.GetString("uiType.Properties.Items7"))})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiValue
        '
        resources.ApplyResources(Me.uiValue, "uiValue")
        Me.uiValue.Name = "uiValue"
        Me.uiValue.Properties.Mask.MaskType = CType(resources.GetObject("uiValue.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        Me.uiApply.UseVisualStyleBackColor = True
        '
        'uiApplyLbl
        '
        resources.ApplyResources(Me.uiApplyLbl, "uiApplyLbl")
        Me.uiApplyLbl.ForeColor = System.Drawing.Color.Red
        Me.uiApplyLbl.Name = "uiApplyLbl"
        '
        'HexValueControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiApplyLbl)
        Me.Controls.Add(Me.uiApply)
        Me.Controls.Add(Me.uiValue)
        Me.Controls.Add(Me.uiType)
        Me.Controls.Add(Me.Label1)
        Me.Name = "HexValueControl"
        CType(Me.uiType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiApply As System.Windows.Forms.Button
    Friend WithEvents uiApplyLbl As System.Windows.Forms.Label

End Class
