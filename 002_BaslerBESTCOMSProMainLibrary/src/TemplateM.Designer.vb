<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TemplateM
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseMeterView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TemplateM))
        Me.RootArea = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'RootArea
        '
        resources.ApplyResources(Me.RootArea, "RootArea")
        Me.RootArea.Name = "RootArea"
        '
        'TemplateM
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.RootArea)
        Me.Name = "TemplateM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents RootArea As System.Windows.Forms.FlowLayoutPanel
End Class
