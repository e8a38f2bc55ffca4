<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OEL3StepConfigurationView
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

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OEL3StepConfigurationView))
        Me.uiFileRamFlash = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnabled = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiEnableLimiter = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiEnableProtection = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiXferEnable = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLowLimitPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiMediumLimitPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiMediumLimitDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiHighLimitPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiHighLimitDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLimiterGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLowLimitPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiMediumLimitPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiMediumLimitDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiHighLimitPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiHighLimitDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiSG1Active = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiSG0Active = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiProtectionGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferRedundantDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferManualDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferRedundantDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferManualDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiStatusGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStatLimiterPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatLimiterActive = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatTransferToRedundant = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatTransferToManual = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionTrip = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiLimiterGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiProtectionGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiProtectionGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiStatusGroup.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFileRamFlash
        '
        resources.ApplyResources(Me.uiFileRamFlash, "uiFileRamFlash")
        Me.uiFileRamFlash.Name = "uiFileRamFlash"
        Me.uiFileRamFlash.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Vertical
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnabled)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnableLimiter)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnableProtection)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiXferEnable)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiEnabled
        '
        resources.ApplyResources(Me.uiEnabled, "uiEnabled")
        Me.uiEnabled.BackColor = System.Drawing.SystemColors.Control
        Me.uiEnabled.Name = "uiEnabled"
        Me.uiEnabled.TabStop = False
        '
        'uiEnableLimiter
        '
        resources.ApplyResources(Me.uiEnableLimiter, "uiEnableLimiter")
        Me.uiEnableLimiter.Name = "uiEnableLimiter"
        '
        'uiEnableProtection
        '
        resources.ApplyResources(Me.uiEnableProtection, "uiEnableProtection")
        Me.uiEnableProtection.Name = "uiEnableProtection"
        '
        'uiXferEnable
        '
        resources.ApplyResources(Me.uiXferEnable, "uiXferEnable")
        Me.uiXferEnable.Name = "uiXferEnable"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLimiterGroupSG0, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSG1Active, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSG0Active, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG0, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG1, 1, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLowLimitPickupSG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiMediumLimitPickupSG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiMediumLimitDelaySG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiHighLimitPickupSG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiHighLimitDelaySG1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiLowLimitPickupSG1
        '
        resources.ApplyResources(Me.uiLowLimitPickupSG1, "uiLowLimitPickupSG1")
        Me.uiLowLimitPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLowLimitPickupSG1.Name = "uiLowLimitPickupSG1"
        Me.uiLowLimitPickupSG1.ShowCaption = True
        '
        'uiMediumLimitPickupSG1
        '
        resources.ApplyResources(Me.uiMediumLimitPickupSG1, "uiMediumLimitPickupSG1")
        Me.uiMediumLimitPickupSG1.Name = "uiMediumLimitPickupSG1"
        Me.uiMediumLimitPickupSG1.ShowCaption = True
        '
        'uiMediumLimitDelaySG1
        '
        resources.ApplyResources(Me.uiMediumLimitDelaySG1, "uiMediumLimitDelaySG1")
        Me.uiMediumLimitDelaySG1.Name = "uiMediumLimitDelaySG1"
        Me.uiMediumLimitDelaySG1.ShowCaption = True
        '
        'uiHighLimitPickupSG1
        '
        resources.ApplyResources(Me.uiHighLimitPickupSG1, "uiHighLimitPickupSG1")
        Me.uiHighLimitPickupSG1.Name = "uiHighLimitPickupSG1"
        Me.uiHighLimitPickupSG1.ShowCaption = True
        '
        'uiHighLimitDelaySG1
        '
        resources.ApplyResources(Me.uiHighLimitDelaySG1, "uiHighLimitDelaySG1")
        Me.uiHighLimitDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiHighLimitDelaySG1.Name = "uiHighLimitDelaySG1"
        Me.uiHighLimitDelaySG1.ShowCaption = True
        '
        'uiLimiterGroupSG0
        '
        resources.ApplyResources(Me.uiLimiterGroupSG0, "uiLimiterGroupSG0")
        Me.uiLimiterGroupSG0.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiLimiterGroupSG0.Name = "uiLimiterGroupSG0"
        Me.uiLimiterGroupSG0.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiLowLimitPickupSG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiMediumLimitPickupSG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiMediumLimitDelaySG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiHighLimitPickupSG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiHighLimitDelaySG0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiLowLimitPickupSG0
        '
        resources.ApplyResources(Me.uiLowLimitPickupSG0, "uiLowLimitPickupSG0")
        Me.uiLowLimitPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLowLimitPickupSG0.Name = "uiLowLimitPickupSG0"
        Me.uiLowLimitPickupSG0.ShowCaption = True
        '
        'uiMediumLimitPickupSG0
        '
        resources.ApplyResources(Me.uiMediumLimitPickupSG0, "uiMediumLimitPickupSG0")
        Me.uiMediumLimitPickupSG0.Name = "uiMediumLimitPickupSG0"
        Me.uiMediumLimitPickupSG0.ShowCaption = True
        '
        'uiMediumLimitDelaySG0
        '
        resources.ApplyResources(Me.uiMediumLimitDelaySG0, "uiMediumLimitDelaySG0")
        Me.uiMediumLimitDelaySG0.Name = "uiMediumLimitDelaySG0"
        Me.uiMediumLimitDelaySG0.ShowCaption = True
        '
        'uiHighLimitPickupSG0
        '
        resources.ApplyResources(Me.uiHighLimitPickupSG0, "uiHighLimitPickupSG0")
        Me.uiHighLimitPickupSG0.Name = "uiHighLimitPickupSG0"
        Me.uiHighLimitPickupSG0.ShowCaption = True
        '
        'uiHighLimitDelaySG0
        '
        resources.ApplyResources(Me.uiHighLimitDelaySG0, "uiHighLimitDelaySG0")
        Me.uiHighLimitDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiHighLimitDelaySG0.Name = "uiHighLimitDelaySG0"
        Me.uiHighLimitDelaySG0.ShowCaption = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiSG1Active
        '
        resources.ApplyResources(Me.uiSG1Active, "uiSG1Active")
        Me.uiSG1Active.BackColor = System.Drawing.SystemColors.Control
        Me.uiSG1Active.Name = "uiSG1Active"
        Me.uiSG1Active.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiSG0Active
        '
        resources.ApplyResources(Me.uiSG0Active, "uiSG0Active")
        Me.uiSG0Active.BackColor = System.Drawing.SystemColors.Control
        Me.uiSG0Active.Name = "uiSG0Active"
        Me.uiSG0Active.TabStop = False
        '
        'uiProtectionGroupSG0
        '
        resources.ApplyResources(Me.uiProtectionGroupSG0, "uiProtectionGroupSG0")
        Me.uiProtectionGroupSG0.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiProtectionGroupSG0.Name = "uiProtectionGroupSG0"
        Me.uiProtectionGroupSG0.TabStop = False
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiProtectionPickupSG0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTransferRedundantDelaySG0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTransferManualDelaySG0)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiProtectionTripDelaySG0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiProtectionPickupSG0
        '
        resources.ApplyResources(Me.uiProtectionPickupSG0, "uiProtectionPickupSG0")
        Me.uiProtectionPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionPickupSG0.Name = "uiProtectionPickupSG0"
        Me.uiProtectionPickupSG0.ShowCaption = True
        '
        'uiTransferRedundantDelaySG0
        '
        resources.ApplyResources(Me.uiTransferRedundantDelaySG0, "uiTransferRedundantDelaySG0")
        Me.uiTransferRedundantDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferRedundantDelaySG0.Name = "uiTransferRedundantDelaySG0"
        Me.uiTransferRedundantDelaySG0.ShowCaption = True
        '
        'uiTransferManualDelaySG0
        '
        resources.ApplyResources(Me.uiTransferManualDelaySG0, "uiTransferManualDelaySG0")
        Me.uiTransferManualDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferManualDelaySG0.Name = "uiTransferManualDelaySG0"
        Me.uiTransferManualDelaySG0.ShowCaption = True
        '
        'uiProtectionTripDelaySG0
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG0, "uiProtectionTripDelaySG0")
        Me.uiProtectionTripDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG0.Name = "uiProtectionTripDelaySG0"
        Me.uiProtectionTripDelaySG0.ShowCaption = True
        '
        'uiProtectionGroupSG1
        '
        resources.ApplyResources(Me.uiProtectionGroupSG1, "uiProtectionGroupSG1")
        Me.uiProtectionGroupSG1.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiProtectionGroupSG1.Name = "uiProtectionGroupSG1"
        Me.uiProtectionGroupSG1.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiProtectionPickupSG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTransferRedundantDelaySG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTransferManualDelaySG1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiProtectionTripDelaySG1)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiProtectionPickupSG1
        '
        resources.ApplyResources(Me.uiProtectionPickupSG1, "uiProtectionPickupSG1")
        Me.uiProtectionPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionPickupSG1.Name = "uiProtectionPickupSG1"
        Me.uiProtectionPickupSG1.ShowCaption = True
        '
        'uiTransferRedundantDelaySG1
        '
        resources.ApplyResources(Me.uiTransferRedundantDelaySG1, "uiTransferRedundantDelaySG1")
        Me.uiTransferRedundantDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferRedundantDelaySG1.Name = "uiTransferRedundantDelaySG1"
        Me.uiTransferRedundantDelaySG1.ShowCaption = True
        '
        'uiTransferManualDelaySG1
        '
        resources.ApplyResources(Me.uiTransferManualDelaySG1, "uiTransferManualDelaySG1")
        Me.uiTransferManualDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferManualDelaySG1.Name = "uiTransferManualDelaySG1"
        Me.uiTransferManualDelaySG1.ShowCaption = True
        '
        'uiProtectionTripDelaySG1
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG1, "uiProtectionTripDelaySG1")
        Me.uiProtectionTripDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG1.Name = "uiProtectionTripDelaySG1"
        Me.uiProtectionTripDelaySG1.ShowCaption = True
        '
        'uiStatusGroup
        '
        resources.ApplyResources(Me.uiStatusGroup, "uiStatusGroup")
        Me.uiStatusGroup.Controls.Add(Me.FlowLayoutPanel5)
        Me.uiStatusGroup.Name = "uiStatusGroup"
        Me.uiStatusGroup.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatLimiterPickup)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatLimiterActive)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatProtectionPickup)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatTransferToRedundant)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatTransferToManual)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatProtectionTrip)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiStatLimiterPickup
        '
        resources.ApplyResources(Me.uiStatLimiterPickup, "uiStatLimiterPickup")
        Me.uiStatLimiterPickup.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatLimiterPickup.Name = "uiStatLimiterPickup"
        Me.uiStatLimiterPickup.TabStop = False
        '
        'uiStatLimiterActive
        '
        resources.ApplyResources(Me.uiStatLimiterActive, "uiStatLimiterActive")
        Me.uiStatLimiterActive.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatLimiterActive.Name = "uiStatLimiterActive"
        Me.uiStatLimiterActive.TabStop = False
        '
        'uiStatProtectionPickup
        '
        resources.ApplyResources(Me.uiStatProtectionPickup, "uiStatProtectionPickup")
        Me.uiStatProtectionPickup.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionPickup.Name = "uiStatProtectionPickup"
        Me.uiStatProtectionPickup.TabStop = False
        '
        'uiStatTransferToRedundant
        '
        resources.ApplyResources(Me.uiStatTransferToRedundant, "uiStatTransferToRedundant")
        Me.uiStatTransferToRedundant.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatTransferToRedundant.Name = "uiStatTransferToRedundant"
        Me.uiStatTransferToRedundant.TabStop = False
        '
        'uiStatTransferToManual
        '
        resources.ApplyResources(Me.uiStatTransferToManual, "uiStatTransferToManual")
        Me.uiStatTransferToManual.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatTransferToManual.Name = "uiStatTransferToManual"
        '
        'uiStatProtectionTrip
        '
        resources.ApplyResources(Me.uiStatProtectionTrip, "uiStatProtectionTrip")
        Me.uiStatProtectionTrip.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionTrip.Name = "uiStatProtectionTrip"
        Me.uiStatProtectionTrip.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiStatusGroup, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel1, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel6, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiFileRamFlash, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiHelp, 2, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'OEL3StepConfigurationView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "OEL3StepConfigurationView"
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiLimiterGroupSG0.ResumeLayout(False)
        Me.uiLimiterGroupSG0.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiProtectionGroupSG0.ResumeLayout(False)
        Me.uiProtectionGroupSG0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiProtectionGroupSG1.ResumeLayout(False)
        Me.uiProtectionGroupSG1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiStatusGroup.ResumeLayout(False)
        Me.uiStatusGroup.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiEnabled As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiEnableLimiter As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents uiEnableProtection As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiSG1Active As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiSG0Active As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiProtectionGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferRedundantDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferManualDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferRedundantDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferManualDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiStatusGroup As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiStatLimiterPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatLimiterActive As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatProtectionPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatTransferToRedundant As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatProtectionTrip As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiLimiterGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLowLimitPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiMediumLimitPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiMediumLimitDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiHighLimitPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiHighLimitDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLowLimitPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiMediumLimitPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiMediumLimitDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiHighLimitPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiHighLimitDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiFileRamFlash As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Private WithEvents uiStatTransferToManual As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiXferEnable As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
End Class
