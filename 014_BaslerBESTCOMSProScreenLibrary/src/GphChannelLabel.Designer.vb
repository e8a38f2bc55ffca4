<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GphChannelLabel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GphChannelLabel))
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLabel1 = New System.Windows.Forms.Label()
        Me.uiLabel2 = New System.Windows.Forms.Label()
        Me.uiFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlow
        '
        Me.uiFlow.Controls.Add(Me.uiLabel1)
        Me.uiFlow.Controls.Add(Me.uiLabel2)
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Name = "uiFlow"
        '
        'uiLabel1
        '
        Me.uiLabel1.AutoEllipsis = True
        resources.ApplyResources(Me.uiLabel1, "uiLabel1")
        Me.uiLabel1.Name = "uiLabel1"
        '
        'uiLabel2
        '
        Me.uiLabel2.AutoEllipsis = True
        resources.ApplyResources(Me.uiLabel2, "uiLabel2")
        Me.uiLabel2.Name = "uiLabel2"
        '
        'GphChannelLabel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlow)
        Me.Name = "GphChannelLabel"
        Me.uiFlow.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiLabel1 As System.Windows.Forms.Label
    Friend WithEvents uiLabel2 As System.Windows.Forms.Label

End Class
