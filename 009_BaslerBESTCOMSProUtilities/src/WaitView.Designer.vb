Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WaitView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WaitView))
        Me.uiProgress = New System.Windows.Forms.ProgressBar
        Me.uiWaitMessage1 = New System.Windows.Forms.Label
        Me.uiWaitMessage2 = New System.Windows.Forms.Label
        Me.uiCancel = New System.Windows.Forms.Button
        Me.uiLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.uiLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiProgress
        '
        resources.ApplyResources(Me.uiProgress, "uiProgress")
        Me.uiProgress.Name = "uiProgress"
        '
        'uiWaitMessage1
        '
        resources.ApplyResources(Me.uiWaitMessage1, "uiWaitMessage1")
        Me.uiWaitMessage1.Name = "uiWaitMessage1"
        '
        'uiWaitMessage2
        '
        resources.ApplyResources(Me.uiWaitMessage2, "uiWaitMessage2")
        Me.uiWaitMessage2.Name = "uiWaitMessage2"
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiLayoutPanel
        '
        resources.ApplyResources(Me.uiLayoutPanel, "uiLayoutPanel")
        Me.uiLayoutPanel.Controls.Add(Me.uiCancel, 0, 3)
        Me.uiLayoutPanel.Controls.Add(Me.uiWaitMessage1, 0, 0)
        Me.uiLayoutPanel.Controls.Add(Me.uiWaitMessage2, 0, 1)
        Me.uiLayoutPanel.Controls.Add(Me.uiProgress, 0, 2)
        Me.uiLayoutPanel.Name = "uiLayoutPanel"
        '
        'WaitView
        '
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.uiLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "WaitView"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.uiLayoutPanel.ResumeLayout(False)
        Me.uiLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents uiProgress As System.Windows.Forms.ProgressBar
    Private WithEvents uiWaitMessage1 As System.Windows.Forms.Label
    Private WithEvents uiWaitMessage2 As System.Windows.Forms.Label
    Private WithEvents uiCancel As System.Windows.Forms.Button
    Private WithEvents uiLayoutPanel As System.Windows.Forms.TableLayoutPanel
End Class
