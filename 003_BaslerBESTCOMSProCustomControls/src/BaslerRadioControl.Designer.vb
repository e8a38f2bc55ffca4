Partial Class BaslerRadioControl

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'BaslerRadioControl
        '
        Me.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Size = New System.Drawing.Size(120, 16)
        Me.TabStop = True
        Me.ResumeLayout(False)

    End Sub

End Class
