Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeterInputOutputView
    Inherits BaseMeterView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeterInputOutputView))
        Me.uiFlowLayout = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'uiFlowLayout
        '
        resources.ApplyResources(Me.uiFlowLayout, "uiFlowLayout")
        Me.uiFlowLayout.Name = "uiFlowLayout"
        '
        'MeterInputOutputView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlowLayout)
        Me.Name = "MeterInputOutputView"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiFlowLayout As FlowLayoutPanel
End Class
