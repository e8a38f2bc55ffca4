Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZContainerGroupScroll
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZContainerGroupScroll))
        Me.uiGrp = New System.Windows.Forms.GroupBox()
        Me.uiPanelBack = New System.Windows.Forms.Panel()
        Me.uiPanelFront = New System.Windows.Forms.Panel()
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiGrp.SuspendLayout()
        Me.uiPanelBack.SuspendLayout()
        Me.uiPanelFront.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiGrp
        '
        resources.ApplyResources(Me.uiGrp, "uiGrp")
        Me.uiGrp.Controls.Add(Me.uiPanelBack)
        Me.uiGrp.Name = "uiGrp"
        Me.uiGrp.TabStop = False
        '
        'uiPanelBack
        '
        resources.ApplyResources(Me.uiPanelBack, "uiPanelBack")
        Me.uiPanelBack.Controls.Add(Me.uiPanelFront)
        Me.uiPanelBack.Name = "uiPanelBack"
        '
        'uiPanelFront
        '
        resources.ApplyResources(Me.uiPanelFront, "uiPanelFront")
        Me.uiPanelFront.Controls.Add(Me.uiFlow)
        Me.uiPanelFront.Name = "uiPanelFront"
        '
        'uiFlow
        '
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Name = "uiFlow"
        '
        'EZContainerGroupScroll
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.uiGrp)
        resources.ApplyResources(Me, "$this")
        Me.Name = "EZContainerGroupScroll"
        Me.uiGrp.ResumeLayout(False)
        Me.uiPanelBack.ResumeLayout(False)
        Me.uiPanelBack.PerformLayout()
        Me.uiPanelFront.ResumeLayout(False)
        Me.uiPanelFront.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents uiGrp As System.Windows.Forms.GroupBox
    Public WithEvents uiPanelBack As System.Windows.Forms.Panel
    Public WithEvents uiPanelFront As System.Windows.Forms.Panel
    Public WithEvents uiFlow As FlowLayoutPanel
End Class
