Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZCheckBox
    Inherits Basler.BESTCOMSPro.MainLibrary.EZSettingsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZCheckBox))
        Me.uiCheck = New System.Windows.Forms.CheckBox
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel
        Me.uiFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiCheck
        '
        resources.ApplyResources(Me.uiCheck, "uiCheck")
        Me.uiCheck.BackColor = System.Drawing.SystemColors.Control
        Me.uiCheck.Name = "uiCheck"
        Me.uiCheck.UseVisualStyleBackColor = False
        '
        'uiFlow
        '
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Controls.Add(Me.uiCheck)
        Me.uiFlow.Name = "uiFlow"
        '
        'EZCheckBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiFlow)
        Me.Name = "EZCheckBox"
        Me.uiFlow.ResumeLayout(False)
        Me.uiFlow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents uiCheck As System.Windows.Forms.CheckBox
    Friend WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel

End Class
