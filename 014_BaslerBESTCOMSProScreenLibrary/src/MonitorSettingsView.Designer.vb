<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonitorSettingsView
    Inherits MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonitorSettingsView))
        Me.uiSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.uiMonitorListPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiExport = New System.Windows.Forms.Button()
        Me.uiRemoveMonitor = New System.Windows.Forms.Button()
        Me.uiAddMonitor = New System.Windows.Forms.Button()
        Me.uiImportMonitor = New System.Windows.Forms.Button()
        Me.uiEditMonitor = New System.Windows.Forms.Button()
        Me.uiMonitorList = New System.Windows.Forms.ListBox()
        Me.uiMonitorControl = New Basler.BESTCOMSPro.ScreenLibrary.MonitorControl()
        CType(Me.uiSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiSplitContainer.Panel1.SuspendLayout()
        Me.uiSplitContainer.Panel2.SuspendLayout()
        Me.uiSplitContainer.SuspendLayout()
        Me.uiMonitorListPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSplitContainer
        '
        resources.ApplyResources(Me.uiSplitContainer, "uiSplitContainer")
        Me.uiSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.uiSplitContainer.Name = "uiSplitContainer"
        '
        'uiSplitContainer.Panel1
        '
        Me.uiSplitContainer.Panel1.Controls.Add(Me.uiMonitorListPanel)
        Me.uiSplitContainer.Panel1.Tag = "LftPnl"
        '
        'uiSplitContainer.Panel2
        '
        resources.ApplyResources(Me.uiSplitContainer.Panel2, "uiSplitContainer.Panel2")
        Me.uiSplitContainer.Panel2.Controls.Add(Me.uiMonitorControl)
        Me.uiSplitContainer.Panel2.Tag = "RitPnl"
        Me.uiSplitContainer.Tag = "SpltCntr1"
        '
        'uiMonitorListPanel
        '
        resources.ApplyResources(Me.uiMonitorListPanel, "uiMonitorListPanel")
        Me.uiMonitorListPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.uiMonitorListPanel.Controls.Add(Me.uiMonitorList)
        Me.uiMonitorListPanel.Name = "uiMonitorListPanel"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiExport, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiRemoveMonitor, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiAddMonitor, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiImportMonitor, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiEditMonitor, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiExport
        '
        resources.ApplyResources(Me.uiExport, "uiExport")
        Me.uiExport.Name = "uiExport"
        Me.uiExport.UseVisualStyleBackColor = True
        '
        'uiRemoveMonitor
        '
        resources.ApplyResources(Me.uiRemoveMonitor, "uiRemoveMonitor")
        Me.uiRemoveMonitor.Name = "uiRemoveMonitor"
        Me.uiRemoveMonitor.UseVisualStyleBackColor = True
        '
        'uiAddMonitor
        '
        resources.ApplyResources(Me.uiAddMonitor, "uiAddMonitor")
        Me.uiAddMonitor.Name = "uiAddMonitor"
        Me.uiAddMonitor.UseVisualStyleBackColor = True
        '
        'uiImportMonitor
        '
        resources.ApplyResources(Me.uiImportMonitor, "uiImportMonitor")
        Me.uiImportMonitor.Name = "uiImportMonitor"
        Me.uiImportMonitor.UseVisualStyleBackColor = True
        '
        'uiEditMonitor
        '
        resources.ApplyResources(Me.uiEditMonitor, "uiEditMonitor")
        Me.uiEditMonitor.Name = "uiEditMonitor"
        Me.uiEditMonitor.UseVisualStyleBackColor = True
        '
        'uiMonitorList
        '
        resources.ApplyResources(Me.uiMonitorList, "uiMonitorList")
        Me.uiMonitorList.FormattingEnabled = True
        Me.uiMonitorList.Name = "uiMonitorList"
        '
        'uiMonitorControl
        '
        resources.ApplyResources(Me.uiMonitorControl, "uiMonitorControl")
        Me.uiMonitorControl.Name = "uiMonitorControl"
        '
        'MonitorSettingsView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiSplitContainer)
        Me.DockAreas = CType((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "MonitorSettingsView"
        Me.ShowIcon = False
        Me.uiSplitContainer.Panel1.ResumeLayout(False)
        Me.uiSplitContainer.Panel2.ResumeLayout(False)
        Me.uiSplitContainer.Panel2.PerformLayout()
        CType(Me.uiSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiSplitContainer.ResumeLayout(False)
        Me.uiMonitorListPanel.ResumeLayout(False)
        Me.uiMonitorListPanel.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiExport As System.Windows.Forms.Button
    Private WithEvents uiSplitContainer As System.Windows.Forms.SplitContainer
    Private WithEvents uiMonitorListPanel As System.Windows.Forms.Panel
    Private WithEvents uiMonitorList As System.Windows.Forms.ListBox
    Private WithEvents uiImportMonitor As System.Windows.Forms.Button
    Private WithEvents uiEditMonitor As System.Windows.Forms.Button
    Private WithEvents uiAddMonitor As System.Windows.Forms.Button
    Private WithEvents uiRemoveMonitor As System.Windows.Forms.Button
    Private WithEvents uiMonitorControl As MonitorControl
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
