<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZIPAddressControl
    Inherits EZSettingsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZIPAddressControl))
        Me.uiIP1 = New System.Windows.Forms.TextBox()
        Me.uiIP2 = New System.Windows.Forms.TextBox()
        Me.uiIP3 = New System.Windows.Forms.TextBox()
        Me.uiIP4 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'uiIP1
        '
        resources.ApplyResources(Me.uiIP1, "uiIP1")
        Me.uiIP1.Name = "uiIP1"
        '
        'uiIP2
        '
        resources.ApplyResources(Me.uiIP2, "uiIP2")
        Me.uiIP2.Name = "uiIP2"
        '
        'uiIP3
        '
        resources.ApplyResources(Me.uiIP3, "uiIP3")
        Me.uiIP3.Name = "uiIP3"
        '
        'uiIP4
        '
        resources.ApplyResources(Me.uiIP4, "uiIP4")
        Me.uiIP4.Name = "uiIP4"
        '
        'EZIPAddressControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiIP4)
        Me.Controls.Add(Me.uiIP3)
        Me.Controls.Add(Me.uiIP2)
        Me.Controls.Add(Me.uiIP1)
        Me.Name = "EZIPAddressControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiIP1 As System.Windows.Forms.TextBox
    Friend WithEvents uiIP2 As System.Windows.Forms.TextBox
    Friend WithEvents uiIP3 As System.Windows.Forms.TextBox
    Friend WithEvents uiIP4 As System.Windows.Forms.TextBox

End Class
