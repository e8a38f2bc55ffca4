<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZTextBoxBase
    Inherits Basler.BESTCOMSPro.MainLibrary.EZSettingsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZTextBoxBase))
        Me.SuspendLayout()
        '
        'EZTextBoxBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Name = "EZTextBoxBase"
        resources.ApplyResources(Me, "$this")
        Me.ResumeLayout(False)

    End Sub

    Protected uiBaseUnits As System.Windows.Forms.Control
    Protected uiBaseCaption As System.Windows.Forms.Control
    Protected WithEvents uiBaseText As System.Windows.Forms.TextBox
End Class
