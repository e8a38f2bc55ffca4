Partial Class EZMeterTextBase
    Inherits EZMeterControl

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterTextBase))
        Me.SuspendLayout()
        '
        'EZMeterTextBase
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "EZMeterTextBase"
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents uiBaseValue As System.Windows.Forms.Label
End Class
