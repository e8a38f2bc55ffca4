<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZButtonClick
    Inherits EZSettingsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZButtonClick))
        Me.uiButton = New System.Windows.Forms.Button()
        Me.components = New System.ComponentModel.Container()
        Me.uiButtonToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'uiButton
        '
        Me.uiToolTipController.SetAllowHtmlText(Me.uiButton, CType(resources.GetObject("uiButton.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.uiButton, "uiButton")
        Me.uiButton.Name = "uiButton"
        Me.uiButton.UseVisualStyleBackColor = True
        '
        'EZButtonClick
        '
        Me.uiToolTipController.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiButton)
        Me.Name = "EZButtonClick"
        Me.Controls.SetChildIndex(Me.uiButton, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiButtonToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiButton As System.Windows.Forms.Button
End Class
