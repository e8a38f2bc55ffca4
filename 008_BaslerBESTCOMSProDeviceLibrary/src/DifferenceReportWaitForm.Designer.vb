Imports DevExpress.XtraWaitForm
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DifferenceReportWaitForm
    Inherits WaitForm
    Private components As IContainer

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    #Region "Windows Form Designer generated code"
    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(DifferenceReportWaitForm))
        Me.progressPanel1 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.tableLayoutPanel1 = New TableLayoutPanel()
        tableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        ' 
        ' progressPanel1
        ' 
        Me.progressPanel1.Appearance.BackColor = CType(resources.GetObject("progressPanel1.Appearance.BackColor"), Color)
        Me.progressPanel1.Appearance.Options.UseBackColor = True
        Me.progressPanel1.AppearanceCaption.Font = CType(resources.GetObject("resource.Font"), Font)
        Me.progressPanel1.AppearanceCaption.Options.UseFont = True
        Me.progressPanel1.AppearanceDescription.Font = CType(resources.GetObject("resource.Font1"), Font)
        Me.progressPanel1.AppearanceDescription.Options.UseFont = True
        resources.ApplyResources(Me.progressPanel1, "progressPanel1")
        Me.progressPanel1.ImageHorzOffset = 20
        Me.progressPanel1.Name = "progressPanel1"
        ' 
        ' tableLayoutPanel1
        ' 
        resources.ApplyResources(Me.tableLayoutPanel1, "tableLayoutPanel1")
        Me.tableLayoutPanel1.BackColor = Color.Transparent
        Me.tableLayoutPanel1.Controls.Add(Me.progressPanel1, 0, 0)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        ' 
        ' DifferenceReportWaitForm
        ' 
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.Name = "DifferenceReportWaitForm"
        tableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
    Private WithEvents progressPanel1 As ProgressPanel
    Private WithEvents tableLayoutPanel1 As TableLayoutPanel
End Class
