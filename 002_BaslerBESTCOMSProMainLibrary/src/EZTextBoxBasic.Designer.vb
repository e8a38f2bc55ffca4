<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZTextBoxBasic
    Inherits EZTextBoxBase

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZTextBoxBasic))
        Me.uiCaption = New System.Windows.Forms.Label()
        Me.uiText = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.Name = "uiCaption"
        '
        'uiText
        '
        resources.ApplyResources(Me.uiText, "uiText")
        Me.uiText.Name = "uiText"
        '
        'EZTextBoxBasic
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.uiText)
        Me.Controls.Add(Me.uiCaption)
        Me.Name = "EZTextBoxBasic"
        Me.Controls.SetChildIndex(Me.uiCaption, 0)
        Me.Controls.SetChildIndex(Me.uiText, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiCaption As System.Windows.Forms.Label
    Friend WithEvents uiText As System.Windows.Forms.TextBox

End Class
