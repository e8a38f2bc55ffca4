<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestView))
        Me.uiOpen = New System.Windows.Forms.Button()
        Me.uiSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uiOpen
        '
        resources.ApplyResources(Me.uiOpen, "uiOpen")
        Me.uiOpen.Name = "uiOpen"
        Me.uiOpen.UseVisualStyleBackColor = True
        '
        'uiSave
        '
        resources.ApplyResources(Me.uiSave, "uiSave")
        Me.uiSave.Name = "uiSave"
        Me.uiSave.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TestView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.uiSave)
        Me.Controls.Add(Me.uiOpen)
        Me.Name = "TestView"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiOpen As System.Windows.Forms.Button
    Friend WithEvents uiSave As System.Windows.Forms.Button
    Friend WithEvents Button1 As Button
End Class
