<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaslerTextBoxWithUnits
    Inherits EZTextBoxBase

    'Control overrides dispose to clean up the component list.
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

    'Required by the control designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the control designer
    'It can be modified using the control designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaslerTextBoxWithUnits))
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel
        Me.uiCaption = New System.Windows.Forms.Label
        Me.uiText = New System.Windows.Forms.TextBox
        Me.uiUnits = New System.Windows.Forms.Label
        Me.uiFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlow
        '
        Me.uiToolTipController.SetAllowHtmlText(Me.uiFlow, CType(resources.GetObject("uiFlow.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Controls.Add(Me.uiCaption)
        Me.uiFlow.Controls.Add(Me.uiText)
        Me.uiFlow.Controls.Add(Me.uiUnits)
        Me.uiFlow.Name = "uiFlow"
        '
        'uiCaption
        '
        Me.uiToolTipController.SetAllowHtmlText(Me.uiCaption, CType(resources.GetObject("uiCaption.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiFlow.SetFlowBreak(Me.uiCaption, True)
        Me.uiCaption.Name = "uiCaption"
        '
        'uiText
        '
        Me.uiToolTipController.SetAllowHtmlText(Me.uiText, CType(resources.GetObject("uiText.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.uiText, "uiText")
        Me.uiText.Name = "uiText"
        '
        'uiUnits
        '
        Me.uiToolTipController.SetAllowHtmlText(Me.uiUnits, CType(resources.GetObject("uiUnits.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.uiUnits, "uiUnits")
        Me.uiUnits.Name = "uiUnits"
        '
        'BaslerTextBoxWithUnits
        '
        Me.uiToolTipController.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiFlow)
        Me.Name = "EZTextBoxAdv"
        Me.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FromDatabase
        Me.Controls.SetChildIndex(Me.uiFlow, 0)
        Me.uiFlow.ResumeLayout(False)
        Me.uiFlow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiCaption As System.Windows.Forms.Label
    Friend WithEvents uiText As System.Windows.Forms.TextBox
    Friend WithEvents uiUnits As System.Windows.Forms.Label

End Class
