<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HXLCurveView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HXLCurveView))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiGroup0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActiveSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiShowSettingsGroup0 = New System.Windows.Forms.CheckBox()
        Me.uiLowerPointGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLowerPtXSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLowerPtYSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiUpperPointGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiUpperPtXSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiUpperPtYSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiFileRamFlashControl = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiGroup1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActiveSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiShowSettingsGroup1 = New System.Windows.Forms.CheckBox()
        Me.uiLowerPointGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLowerPtXSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLowerPtYSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiUpperPointGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiUpperPtXSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiUpperPtYSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiZedGraphControl = New ZedGraph.ZedGraphControl()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiGroup0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiLowerPointGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiUpperPointGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.uiGroup1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiLowerPointGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiUpperPointGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiGroup0, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiFileRamFlashControl, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiGroup1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiHelp, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiZedGraphControl, 2, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiGroup0
        '
        resources.ApplyResources(Me.uiGroup0, "uiGroup0")
        Me.uiGroup0.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiGroup0.Name = "uiGroup0"
        Me.uiGroup0.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiActiveSG0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiShowSettingsGroup0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiLowerPointGroupSG0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiUpperPointGroupSG0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiActiveSG0
        '
        Me.uiActiveSG0.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiActiveSG0, "uiActiveSG0")
        Me.uiActiveSG0.Name = "uiActiveSG0"
        '
        'uiShowSettingsGroup0
        '
        resources.ApplyResources(Me.uiShowSettingsGroup0, "uiShowSettingsGroup0")
        Me.uiShowSettingsGroup0.Checked = True
        Me.uiShowSettingsGroup0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowSettingsGroup0.Name = "uiShowSettingsGroup0"
        Me.uiShowSettingsGroup0.UseVisualStyleBackColor = True
        '
        'uiLowerPointGroupSG0
        '
        resources.ApplyResources(Me.uiLowerPointGroupSG0, "uiLowerPointGroupSG0")
        Me.uiLowerPointGroupSG0.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiLowerPointGroupSG0.Name = "uiLowerPointGroupSG0"
        Me.uiLowerPointGroupSG0.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiLowerPtXSG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiLowerPtYSG0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiLowerPtXSG0
        '
        resources.ApplyResources(Me.uiLowerPtXSG0, "uiLowerPtXSG0")
        Me.uiLowerPtXSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLowerPtXSG0.Name = "uiLowerPtXSG0"
        Me.uiLowerPtXSG0.ShowCaption = True
        '
        'uiLowerPtYSG0
        '
        resources.ApplyResources(Me.uiLowerPtYSG0, "uiLowerPtYSG0")
        Me.uiLowerPtYSG0.Name = "uiLowerPtYSG0"
        Me.uiLowerPtYSG0.ShowCaption = True
        '
        'uiUpperPointGroupSG0
        '
        resources.ApplyResources(Me.uiUpperPointGroupSG0, "uiUpperPointGroupSG0")
        Me.uiUpperPointGroupSG0.Controls.Add(Me.FlowLayoutPanel5)
        Me.uiUpperPointGroupSG0.Name = "uiUpperPointGroupSG0"
        Me.uiUpperPointGroupSG0.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiUpperPtXSG0)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiUpperPtYSG0)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiUpperPtXSG0
        '
        resources.ApplyResources(Me.uiUpperPtXSG0, "uiUpperPtXSG0")
        Me.uiUpperPtXSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiUpperPtXSG0.Name = "uiUpperPtXSG0"
        Me.uiUpperPtXSG0.ShowCaption = True
        '
        'uiUpperPtYSG0
        '
        resources.ApplyResources(Me.uiUpperPtYSG0, "uiUpperPtYSG0")
        Me.uiUpperPtYSG0.Name = "uiUpperPtYSG0"
        Me.uiUpperPtYSG0.ShowCaption = True
        '
        'uiFileRamFlashControl
        '
        resources.ApplyResources(Me.uiFileRamFlashControl, "uiFileRamFlashControl")
        Me.uiFileRamFlashControl.Name = "uiFileRamFlashControl"
        Me.uiFileRamFlashControl.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.ButtonsRight
        '
        'uiGroup1
        '
        resources.ApplyResources(Me.uiGroup1, "uiGroup1")
        Me.uiGroup1.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiGroup1.Name = "uiGroup1"
        Me.uiGroup1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiActiveSG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiShowSettingsGroup1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiLowerPointGroupSG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiUpperPointGroupSG1)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiActiveSG1
        '
        Me.uiActiveSG1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiActiveSG1, "uiActiveSG1")
        Me.uiActiveSG1.Name = "uiActiveSG1"
        '
        'uiShowSettingsGroup1
        '
        resources.ApplyResources(Me.uiShowSettingsGroup1, "uiShowSettingsGroup1")
        Me.uiShowSettingsGroup1.Checked = True
        Me.uiShowSettingsGroup1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowSettingsGroup1.Name = "uiShowSettingsGroup1"
        Me.uiShowSettingsGroup1.UseVisualStyleBackColor = True
        '
        'uiLowerPointGroupSG1
        '
        resources.ApplyResources(Me.uiLowerPointGroupSG1, "uiLowerPointGroupSG1")
        Me.uiLowerPointGroupSG1.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiLowerPointGroupSG1.Name = "uiLowerPointGroupSG1"
        Me.uiLowerPointGroupSG1.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLowerPtXSG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLowerPtYSG1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiLowerPtXSG1
        '
        resources.ApplyResources(Me.uiLowerPtXSG1, "uiLowerPtXSG1")
        Me.uiLowerPtXSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLowerPtXSG1.Name = "uiLowerPtXSG1"
        Me.uiLowerPtXSG1.ShowCaption = True
        '
        'uiLowerPtYSG1
        '
        resources.ApplyResources(Me.uiLowerPtYSG1, "uiLowerPtYSG1")
        Me.uiLowerPtYSG1.Name = "uiLowerPtYSG1"
        Me.uiLowerPtYSG1.ShowCaption = True
        '
        'uiUpperPointGroupSG1
        '
        resources.ApplyResources(Me.uiUpperPointGroupSG1, "uiUpperPointGroupSG1")
        Me.uiUpperPointGroupSG1.Controls.Add(Me.FlowLayoutPanel6)
        Me.uiUpperPointGroupSG1.Name = "uiUpperPointGroupSG1"
        Me.uiUpperPointGroupSG1.TabStop = False
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiUpperPtXSG1)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiUpperPtYSG1)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiUpperPtXSG1
        '
        resources.ApplyResources(Me.uiUpperPtXSG1, "uiUpperPtXSG1")
        Me.uiUpperPtXSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiUpperPtXSG1.Name = "uiUpperPtXSG1"
        Me.uiUpperPtXSG1.ShowCaption = True
        '
        'uiUpperPtYSG1
        '
        resources.ApplyResources(Me.uiUpperPtYSG1, "uiUpperPtYSG1")
        Me.uiUpperPtYSG1.Name = "uiUpperPtYSG1"
        Me.uiUpperPtYSG1.ShowCaption = True
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiZedGraphControl
        '
        Me.uiZedGraphControl.IsEnableVPan = False
        resources.ApplyResources(Me.uiZedGraphControl, "uiZedGraphControl")
        Me.uiZedGraphControl.Name = "uiZedGraphControl"
        Me.uiZedGraphControl.ScrollGrace = 0.0R
        Me.uiZedGraphControl.ScrollMaxX = 0.0R
        Me.uiZedGraphControl.ScrollMaxY = 0.0R
        Me.uiZedGraphControl.ScrollMaxY2 = 0.0R
        Me.uiZedGraphControl.ScrollMinX = 0.0R
        Me.uiZedGraphControl.ScrollMinY = 0.0R
        Me.uiZedGraphControl.ScrollMinY2 = 0.0R
        '
        'HXLCurveView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "HXLCurveView"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiGroup0.ResumeLayout(False)
        Me.uiGroup0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiLowerPointGroupSG0.ResumeLayout(False)
        Me.uiLowerPointGroupSG0.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiUpperPointGroupSG0.ResumeLayout(False)
        Me.uiUpperPointGroupSG0.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.uiGroup1.ResumeLayout(False)
        Me.uiGroup1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiLowerPointGroupSG1.ResumeLayout(False)
        Me.uiLowerPointGroupSG1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiUpperPointGroupSG1.ResumeLayout(False)
        Me.uiUpperPointGroupSG1.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiGroup0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiActiveSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiShowSettingsGroup0 As System.Windows.Forms.CheckBox
    Private WithEvents uiLowerPointGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLowerPtXSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiLowerPtYSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiFileRamFlashControl As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Private WithEvents uiGroup1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiActiveSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiShowSettingsGroup1 As System.Windows.Forms.CheckBox
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiZedGraphControl As ZedGraph.ZedGraphControl
    Private WithEvents uiUpperPointGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiUpperPtXSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiUpperPtYSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiLowerPointGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLowerPtXSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiLowerPtYSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiUpperPointGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiUpperPtXSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiUpperPtYSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
End Class
