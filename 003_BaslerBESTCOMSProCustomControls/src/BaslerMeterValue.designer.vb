<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaslerMeterValue
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaslerMeterValue))
        Me.uiValue = New System.Windows.Forms.Label()
        Me.uiDescription = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'uiValue
        '
        Me.uiValue.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.uiValue, "uiValue")
        Me.uiValue.ForeColor = System.Drawing.Color.Lime
        Me.uiValue.Name = "uiValue"
        '
        'uiDescription
        '
        resources.ApplyResources(Me.uiDescription, "uiDescription")
        Me.uiDescription.Name = "uiDescription"
        '
        'BaslerMeterValue
        '
        Me.Controls.Add(Me.uiDescription)
        Me.Controls.Add(Me.uiValue)
        resources.ApplyResources(Me, "$this")
        Me.Name = "BaslerMeterValue"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiValue As System.Windows.Forms.Label
    Private WithEvents uiDescription As System.Windows.Forms.Label

End Class
