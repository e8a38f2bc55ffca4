Partial Class EZSettingsControl
    Inherits UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            'Dispose of resources
            MyBase.Dispose(disposing)
            If (disposing) Then
                'Free other state (managed objects).
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                If _ctrlinfo IsNot Nothing Then
                    _ctrlinfo.Dispose()
                End If
                If _CurrentValue IsNot Nothing Then
                    _CurrentValue.Clear()
                End If
            End If
        End If
        disposedValue = True
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZSettingsControl))
        Me.errP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.warningP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.uiToolTipController = New DevExpress.Utils.DefaultToolTipController(Me.components)
        CType(Me.errP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.warningP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'errP
        '
        Me.errP.ContainerControl = Me
        '
        'warningP
        '
        Me.warningP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.warningP.ContainerControl = Me
        resources.ApplyResources(Me.warningP, "warningP")
        '
        'uiToolTipController
        '
        Me.uiToolTipController.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        '
        'EZSettingsControl
        '
        Me.Name = "EZSettingsControl"
        resources.ApplyResources(Me, "$this")
        CType(Me.errP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.warningP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents uiToolTipController As DevExpress.Utils.DefaultToolTipController
    Friend WithEvents errP As System.Windows.Forms.ErrorProvider
    Friend WithEvents warningP As System.Windows.Forms.ErrorProvider

End Class
