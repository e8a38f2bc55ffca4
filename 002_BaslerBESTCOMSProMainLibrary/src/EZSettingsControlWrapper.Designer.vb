<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZSettingsControlWrapper
    Inherits UserControl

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

    Private components As System.ComponentModel.IContainer

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZSettingsControlWrapper))
        Me.SuspendLayout()
        '
        'EZSettingsControlWrapper
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "EZSettingsControlWrapper"
        Me.ResumeLayout(False)

    End Sub

End Class
