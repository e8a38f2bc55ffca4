<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZContainerGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZContainerGroup))
        Me.uiGrp = New System.Windows.Forms.GroupBox()
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiGrp
        '
        resources.ApplyResources(Me.uiGrp, "uiGrp")
        Me.uiGrp.Controls.Add(Me.uiFlow)
        Me.uiGrp.Name = "uiGrp"
        Me.uiGrp.TabStop = False
        '
        'uiFlow
        '
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Name = "uiFlow"
        '
        'EZContainerGroup
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.uiGrp)
        resources.ApplyResources(Me, "$this")
        Me.Name = "EZContainerGroup"
        Me.uiGrp.ResumeLayout(False)
        Me.uiGrp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents uiGrp As System.Windows.Forms.GroupBox
    Public WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel

End Class
