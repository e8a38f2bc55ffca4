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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GphChannelLabel))
        Me.GphChannelLabelToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiLabel2 = New System.Windows.Forms.Label()
        Me.uiLabel1 = New System.Windows.Forms.Label()
        resources.ApplyResources(Me, "$this")
        '
        'uiLabel2
        '
        Me.uiLabel2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uiLabel2, "uiLabel2")
        Me.uiLabel2.Name = "uiLabel2"
        '
        'uiLabel1
        '
        Me.uiLabel1.AutoEllipsis = True
        Me.uiLabel1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uiLabel1, "uiLabel1")
        Me.uiLabel1.Name = "uiLabel1"
        '
        'GphChannelLabel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.uiLabel2)
        Me.Controls.Add(Me.uiLabel1)
        Me.Name = "GphChannelLabel"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GphChannelLabelToolTip As System.Windows.Forms.ToolTip
    Private WithEvents uiLabel2 As System.Windows.Forms.Label
    Private WithEvents uiLabel1 As System.Windows.Forms.Label

End Class
