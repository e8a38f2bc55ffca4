<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HVLineUC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HVLineUC))
        Me.uiLine = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'uiLine
        '
        resources.ApplyResources(Me.uiLine, "uiLine")
        Me.uiLine.BackColor = System.Drawing.SystemColors.ControlText
        Me.uiLine.Name = "uiLine"
        '
        'HVLineUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.uiLine)
        Me.Name = "HVLineUC"
        resources.ApplyResources(Me, "$this")
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiLine As System.Windows.Forms.Label

End Class
