<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OELCurveView
    Inherits MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OELCurveView))
        Me.uiFileRamFlashControl = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiGroup1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActiveSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiShowSettingsGroup1 = New System.Windows.Forms.CheckBox()
        Me.uiConstantsGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConstA_SG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiConstB_SG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiConstC_SG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiGroup0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiActiveSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiShowSettingsGroup0 = New System.Windows.Forms.CheckBox()
        Me.uiConstantsGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiConstA_SG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiConstB_SG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiConstC_SG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiZedGraphControl = New ZedGraph.ZedGraphControl()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiGroup1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiConstantsGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiGroup0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiConstantsGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFileRamFlashControl
        '
        resources.ApplyResources(Me.uiFileRamFlashControl, "uiFileRamFlashControl")
        Me.uiFileRamFlashControl.Name = "uiFileRamFlashControl"
        Me.uiFileRamFlashControl.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.VERTICAL
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiGroup1
        '
        resources.ApplyResources(Me.uiGroup1, "uiGroup1")
        Me.uiGroup1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel5.SetFlowBreak(Me.uiGroup1, True)
        Me.uiGroup1.Name = "uiGroup1"
        Me.uiGroup1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiActiveSG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiShowSettingsGroup1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiConstantsGroupSG1)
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
        'uiConstantsGroupSG1
        '
        resources.ApplyResources(Me.uiConstantsGroupSG1, "uiConstantsGroupSG1")
        Me.uiConstantsGroupSG1.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiConstantsGroupSG1.Name = "uiConstantsGroupSG1"
        Me.uiConstantsGroupSG1.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiConstA_SG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiConstB_SG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiConstC_SG1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiConstA_SG1
        '
        resources.ApplyResources(Me.uiConstA_SG1, "uiConstA_SG1")
        Me.uiConstA_SG1.Name = "uiConstA_SG1"
        Me.uiConstA_SG1.ShowCaption = True
        Me.uiConstA_SG1.ShowUnits = False
        '
        'uiConstB_SG1
        '
        resources.ApplyResources(Me.uiConstB_SG1, "uiConstB_SG1")
        Me.uiConstB_SG1.Name = "uiConstB_SG1"
        Me.uiConstB_SG1.ShowCaption = True
        Me.uiConstB_SG1.ShowUnits = False
        '
        'uiConstC_SG1
        '
        resources.ApplyResources(Me.uiConstC_SG1, "uiConstC_SG1")
        Me.uiConstC_SG1.Name = "uiConstC_SG1"
        Me.uiConstC_SG1.ShowCaption = True
        Me.uiConstC_SG1.ShowUnits = False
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
        Me.FlowLayoutPanel1.Controls.Add(Me.uiConstantsGroupSG0)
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
        'uiConstantsGroupSG0
        '
        resources.ApplyResources(Me.uiConstantsGroupSG0, "uiConstantsGroupSG0")
        Me.uiConstantsGroupSG0.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiConstantsGroupSG0.Name = "uiConstantsGroupSG0"
        Me.uiConstantsGroupSG0.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiConstA_SG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiConstB_SG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiConstC_SG0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiConstA_SG0
        '
        resources.ApplyResources(Me.uiConstA_SG0, "uiConstA_SG0")
        Me.uiConstA_SG0.Name = "uiConstA_SG0"
        Me.uiConstA_SG0.ShowCaption = True
        Me.uiConstA_SG0.ShowUnits = False
        '
        'uiConstB_SG0
        '
        resources.ApplyResources(Me.uiConstB_SG0, "uiConstB_SG0")
        Me.uiConstB_SG0.Name = "uiConstB_SG0"
        Me.uiConstB_SG0.ShowCaption = True
        Me.uiConstB_SG0.ShowUnits = False
        '
        'uiConstC_SG0
        '
        resources.ApplyResources(Me.uiConstC_SG0, "uiConstC_SG0")
        Me.uiConstC_SG0.Name = "uiConstC_SG0"
        Me.uiConstC_SG0.ShowCaption = True
        Me.uiConstC_SG0.ShowUnits = False
        '
        'uiZedGraphControl
        '
        Me.uiZedGraphControl.IsEnableVPan = False
        resources.ApplyResources(Me.uiZedGraphControl, "uiZedGraphControl")
        Me.uiZedGraphControl.Name = "uiZedGraphControl"
        Me.uiZedGraphControl.ScrollGrace = 0R
        Me.uiZedGraphControl.ScrollMaxX = 0R
        Me.uiZedGraphControl.ScrollMaxY = 0R
        Me.uiZedGraphControl.ScrollMaxY2 = 0R
        Me.uiZedGraphControl.ScrollMinX = 0R
        Me.uiZedGraphControl.ScrollMinY = 0R
        Me.uiZedGraphControl.ScrollMinY2 = 0R
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiGroup0)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiGroup1)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiFileRamFlashControl, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiHelp, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiZedGraphControl, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OELCurveView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "OELCurveView"
        Me.uiGroup1.ResumeLayout(False)
        Me.uiGroup1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiConstantsGroupSG1.ResumeLayout(False)
        Me.uiConstantsGroupSG1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiGroup0.ResumeLayout(False)
        Me.uiGroup0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiConstantsGroupSG0.ResumeLayout(False)
        Me.uiConstantsGroupSG0.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents uiFileRamFlashControl As MainLibrary.FileRamFlashUC
    Private WithEvents uiHelp As Button
    Private WithEvents uiGroup1 As GroupBox
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents uiActiveSG1 As MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiShowSettingsGroup1 As CheckBox
    Private WithEvents uiGroup0 As GroupBox
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents uiActiveSG0 As MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiShowSettingsGroup0 As CheckBox
    Private WithEvents uiZedGraphControl As ZedGraph.ZedGraphControl
    Private WithEvents uiConstantsGroupSG1 As GroupBox
    Private WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Private WithEvents uiConstA_SG1 As MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiConstB_SG1 As MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiConstC_SG1 As MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiConstantsGroupSG0 As GroupBox
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents uiConstA_SG0 As MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiConstB_SG0 As MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiConstC_SG0 As MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents FlowLayoutPanel5 As FlowLayoutPanel
End Class
