<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MELConfigureView
    Inherits Global.Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MELConfigureView))
        Me.uiFileRamFlash = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnabled = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiEnableLimiter = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiEnableProtection = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiXferEnable = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiLimiterGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLimiterDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiSG1Active = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiSG0Active = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiLimiterGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLimiterDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTransferPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTransferPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiStatusGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStatLimiterPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatLimiterTimeout = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatTransferPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatTransferTimeout = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionTrip = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiLimiterGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiLimiterGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiProtectionGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiTransferGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.uiProtectionGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiTransferGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.uiStatusGroup.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFileRamFlash
        '
        resources.ApplyResources(Me.uiFileRamFlash, "uiFileRamFlash")
        Me.uiFileRamFlash.Name = "uiFileRamFlash"
        Me.uiFileRamFlash.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Horizontal
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel7.Controls.Add(Me.TableLayoutPanel1)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiStatusGroup)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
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
        Me.TableLayoutPanel1.Controls.Add(Me.uiLimiterGroupSG0, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSG1Active, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSG0Active, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLimiterGroupSG1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG1, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTransferGroupSG1, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG0, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTransferGroupSG0, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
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
        Me.FlowLayoutPanel3.Controls.Add(Me.uiLimiterDelaySG0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiLimiterDelaySG0
        '
        resources.ApplyResources(Me.uiLimiterDelaySG0, "uiLimiterDelaySG0")
        Me.uiLimiterDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterDelaySG0.Name = "uiLimiterDelaySG0"
        Me.uiLimiterDelaySG0.ShowCaption = True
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
        'uiLimiterGroupSG1
        '
        resources.ApplyResources(Me.uiLimiterGroupSG1, "uiLimiterGroupSG1")
        Me.uiLimiterGroupSG1.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiLimiterGroupSG1.Name = "uiLimiterGroupSG1"
        Me.uiLimiterGroupSG1.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLimiterDelaySG1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiLimiterDelaySG1
        '
        resources.ApplyResources(Me.uiLimiterDelaySG1, "uiLimiterDelaySG1")
        Me.uiLimiterDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterDelaySG1.Name = "uiLimiterDelaySG1"
        Me.uiLimiterDelaySG1.ShowCaption = True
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
        'uiProtectionTripDelaySG1
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG1, "uiProtectionTripDelaySG1")
        Me.uiProtectionTripDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG1.Name = "uiProtectionTripDelaySG1"
        Me.uiProtectionTripDelaySG1.ShowCaption = True
        '
        'uiTransferGroupSG1
        '
        resources.ApplyResources(Me.uiTransferGroupSG1, "uiTransferGroupSG1")
        Me.uiTransferGroupSG1.Controls.Add(Me.FlowLayoutPanel8)
        Me.uiTransferGroupSG1.Name = "uiTransferGroupSG1"
        Me.uiTransferGroupSG1.TabStop = False
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiTransferPickupSG1)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiTransferDelaySG1)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiTransferPickupSG1
        '
        resources.ApplyResources(Me.uiTransferPickupSG1, "uiTransferPickupSG1")
        Me.uiTransferPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferPickupSG1.Name = "uiTransferPickupSG1"
        Me.uiTransferPickupSG1.ShowCaption = True
        '
        'uiTransferDelaySG1
        '
        resources.ApplyResources(Me.uiTransferDelaySG1, "uiTransferDelaySG1")
        Me.uiTransferDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferDelaySG1.Name = "uiTransferDelaySG1"
        Me.uiTransferDelaySG1.ShowCaption = True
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
        'uiProtectionTripDelaySG0
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG0, "uiProtectionTripDelaySG0")
        Me.uiProtectionTripDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG0.Name = "uiProtectionTripDelaySG0"
        Me.uiProtectionTripDelaySG0.ShowCaption = True
        '
        'uiTransferGroupSG0
        '
        resources.ApplyResources(Me.uiTransferGroupSG0, "uiTransferGroupSG0")
        Me.uiTransferGroupSG0.Controls.Add(Me.FlowLayoutPanel9)
        Me.uiTransferGroupSG0.Name = "uiTransferGroupSG0"
        Me.uiTransferGroupSG0.TabStop = False
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.uiTransferPickupSG0)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiTransferDelaySG0)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'uiTransferPickupSG0
        '
        resources.ApplyResources(Me.uiTransferPickupSG0, "uiTransferPickupSG0")
        Me.uiTransferPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferPickupSG0.Name = "uiTransferPickupSG0"
        Me.uiTransferPickupSG0.ShowCaption = True
        '
        'uiTransferDelaySG0
        '
        resources.ApplyResources(Me.uiTransferDelaySG0, "uiTransferDelaySG0")
        Me.uiTransferDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferDelaySG0.Name = "uiTransferDelaySG0"
        Me.uiTransferDelaySG0.ShowCaption = True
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
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatLimiterTimeout)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatTransferPickup)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatTransferTimeout)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatProtectionPickup)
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
        'uiStatLimiterTimeout
        '
        resources.ApplyResources(Me.uiStatLimiterTimeout, "uiStatLimiterTimeout")
        Me.uiStatLimiterTimeout.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatLimiterTimeout.Name = "uiStatLimiterTimeout"
        Me.uiStatLimiterTimeout.TabStop = False
        '
        'uiStatTransferPickup
        '
        resources.ApplyResources(Me.uiStatTransferPickup, "uiStatTransferPickup")
        Me.uiStatTransferPickup.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatTransferPickup.Name = "uiStatTransferPickup"
        '
        'uiStatTransferTimeout
        '
        resources.ApplyResources(Me.uiStatTransferTimeout, "uiStatTransferTimeout")
        Me.uiStatTransferTimeout.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatTransferTimeout.Name = "uiStatTransferTimeout"
        Me.uiStatTransferTimeout.TabStop = False
        '
        'uiStatProtectionPickup
        '
        resources.ApplyResources(Me.uiStatProtectionPickup, "uiStatProtectionPickup")
        Me.uiStatProtectionPickup.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionPickup.Name = "uiStatProtectionPickup"
        Me.uiStatProtectionPickup.TabStop = False
        '
        'uiStatProtectionTrip
        '
        resources.ApplyResources(Me.uiStatProtectionTrip, "uiStatProtectionTrip")
        Me.uiStatProtectionTrip.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionTrip.Name = "uiStatProtectionTrip"
        Me.uiStatProtectionTrip.TabStop = False
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'MELConfigureView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiHelp)
        Me.Controls.Add(Me.FlowLayoutPanel7)
        Me.Controls.Add(Me.uiFileRamFlash)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "MELConfigureView"
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiLimiterGroupSG0.ResumeLayout(False)
        Me.uiLimiterGroupSG0.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiLimiterGroupSG1.ResumeLayout(False)
        Me.uiLimiterGroupSG1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiProtectionGroupSG1.ResumeLayout(False)
        Me.uiProtectionGroupSG1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiTransferGroupSG1.ResumeLayout(False)
        Me.uiTransferGroupSG1.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.uiProtectionGroupSG0.ResumeLayout(False)
        Me.uiProtectionGroupSG0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiTransferGroupSG0.ResumeLayout(False)
        Me.uiTransferGroupSG0.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.uiStatusGroup.ResumeLayout(False)
        Me.uiStatusGroup.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiEnabled As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiEnableLimiter As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents uiEnableProtection As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiLimiterGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLimiterDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiSG1Active As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiSG0Active As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiLimiterGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLimiterDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTransferPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTransferPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiStatusGroup As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiStatLimiterPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatLimiterTimeout As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatProtectionPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatTransferTimeout As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatProtectionTrip As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFileRamFlash As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Private WithEvents uiStatTransferPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiXferEnable As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
End Class
