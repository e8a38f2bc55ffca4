<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZContainerFlowLeftToRight
    Inherits EZContainerControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZContainerFlowLeftToRight))
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'uiFlow
        '
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Name = "uiFlow"
        '
        'EZContainerFlowLeftToRight
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiFlow)
        Me.MinimumSize = New System.Drawing.Size(10, 10)
        Me.Name = "EZContainerFlowLeftToRight"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel
End Class
