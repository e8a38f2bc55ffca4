<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScreenTester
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScreenTester))
        Me.uiMeteringTree = New System.Windows.Forms.TreeView
        Me.uiSettingsTree = New System.Windows.Forms.TreeView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.uiIterations = New System.Windows.Forms.TextBox
        Me.uiOpenTime = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.uiStart = New System.Windows.Forms.Button
        Me.uiProgressBar = New System.Windows.Forms.ProgressBar
        Me.uiMemoryUsage = New System.Windows.Forms.TextBox
        Me.uiProcessTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiMeteringTree
        '
        Me.uiMeteringTree.CheckBoxes = True
        resources.ApplyResources(Me.uiMeteringTree, "uiMeteringTree")
        Me.uiMeteringTree.Name = "uiMeteringTree"
        '
        'uiSettingsTree
        '
        Me.uiSettingsTree.CheckBoxes = True
        resources.ApplyResources(Me.uiSettingsTree, "uiSettingsTree")
        Me.uiSettingsTree.Name = "uiSettingsTree"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiIterations, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiOpenTime, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiIterations
        '
        resources.ApplyResources(Me.uiIterations, "uiIterations")
        Me.uiIterations.Name = "uiIterations"
        '
        'uiOpenTime
        '
        resources.ApplyResources(Me.uiOpenTime, "uiOpenTime")
        Me.uiOpenTime.Name = "uiOpenTime"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiStart
        '
        resources.ApplyResources(Me.uiStart, "uiStart")
        Me.uiStart.Name = "uiStart"
        Me.uiStart.UseVisualStyleBackColor = True
        '
        'uiProgressBar
        '
        resources.ApplyResources(Me.uiProgressBar, "uiProgressBar")
        Me.uiProgressBar.Name = "uiProgressBar"
        '
        'uiMemoryUsage
        '
        resources.ApplyResources(Me.uiMemoryUsage, "uiMemoryUsage")
        Me.uiMemoryUsage.Name = "uiMemoryUsage"
        '
        'uiProcessTimer
        '
        Me.uiProcessTimer.Interval = 250
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ScreenTester
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uiMemoryUsage)
        Me.Controls.Add(Me.uiProgressBar)
        Me.Controls.Add(Me.uiStart)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uiSettingsTree)
        Me.Controls.Add(Me.uiMeteringTree)
        Me.Name = "ScreenTester"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiMeteringTree As System.Windows.Forms.TreeView
    Private WithEvents uiSettingsTree As System.Windows.Forms.TreeView
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiIterations As System.Windows.Forms.TextBox
    Private WithEvents uiOpenTime As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiStart As System.Windows.Forms.Button
    Private WithEvents uiProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents uiMemoryUsage As System.Windows.Forms.TextBox
    Private WithEvents uiProcessTimer As System.Windows.Forms.Timer
    Private WithEvents Label3 As System.Windows.Forms.Label
End Class
