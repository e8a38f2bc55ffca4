Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ScreenLibrary


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VARLConfigurationView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VARLConfigurationView))
        Me.uiFileRamFlash = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnabled = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiEnableLimiter = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiEnableProtection = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiXferEnable = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiProtectionGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTransferDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLimiterGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLimiterPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLimiterDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTransferDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiSG1Active = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiSG0Active = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiLimiterGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLimiterPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLimiterDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiStatusGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStatLimiterPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatLimiterTimeout = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionTransfer = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionTrip = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiProtectionGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiLimiterGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiProtectionGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiLimiterGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiStatusGroup.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFileRamFlash
        '
        resources.ApplyResources(Me.uiFileRamFlash, "uiFileRamFlash")
        Me.uiFileRamFlash.Name = "uiFileRamFlash"
        Me.uiFileRamFlash.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.ViewLayout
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
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG1, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLimiterGroupSG0, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG0, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSG1Active, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSG0Active, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLimiterGroupSG1, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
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
        Me.FlowLayoutPanel2.Controls.Add(Me.uiProtectionTransferDelaySG1)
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
        'uiProtectionTransferDelaySG1
        '
        resources.ApplyResources(Me.uiProtectionTransferDelaySG1, "uiProtectionTransferDelaySG1")
        Me.uiProtectionTransferDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTransferDelaySG1.Name = "uiProtectionTransferDelaySG1"
        Me.uiProtectionTransferDelaySG1.ShowCaption = True
        '
        'uiProtectionTripDelaySG1
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG1, "uiProtectionTripDelaySG1")
        Me.uiProtectionTripDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG1.Name = "uiProtectionTripDelaySG1"
        Me.uiProtectionTripDelaySG1.ShowCaption = True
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
        Me.FlowLayoutPanel3.Controls.Add(Me.uiLimiterPickupSG0)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiLimiterDelaySG0)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiLimiterPickupSG0
        '
        resources.ApplyResources(Me.uiLimiterPickupSG0, "uiLimiterPickupSG0")
        Me.uiLimiterPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterPickupSG0.Name = "uiLimiterPickupSG0"
        Me.uiLimiterPickupSG0.ShowCaption = True
        '
        'uiLimiterDelaySG0
        '
        resources.ApplyResources(Me.uiLimiterDelaySG0, "uiLimiterDelaySG0")
        Me.uiLimiterDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterDelaySG0.Name = "uiLimiterDelaySG0"
        Me.uiLimiterDelaySG0.ShowCaption = True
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
        Me.FlowLayoutPanel1.Controls.Add(Me.uiProtectionTransferDelaySG0)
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
        'uiProtectionTransferDelaySG0
        '
        resources.ApplyResources(Me.uiProtectionTransferDelaySG0, "uiProtectionTransferDelaySG0")
        Me.uiProtectionTransferDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTransferDelaySG0.Name = "uiProtectionTransferDelaySG0"
        Me.uiProtectionTransferDelaySG0.ShowCaption = True
        '
        'uiProtectionTripDelaySG0
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG0, "uiProtectionTripDelaySG0")
        Me.uiProtectionTripDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG0.Name = "uiProtectionTripDelaySG0"
        Me.uiProtectionTripDelaySG0.ShowCaption = True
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
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLimiterPickupSG1)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLimiterDelaySG1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiLimiterPickupSG1
        '
        resources.ApplyResources(Me.uiLimiterPickupSG1, "uiLimiterPickupSG1")
        Me.uiLimiterPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterPickupSG1.Name = "uiLimiterPickupSG1"
        Me.uiLimiterPickupSG1.ShowCaption = True
        '
        'uiLimiterDelaySG1
        '
        resources.ApplyResources(Me.uiLimiterDelaySG1, "uiLimiterDelaySG1")
        Me.uiLimiterDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterDelaySG1.Name = "uiLimiterDelaySG1"
        Me.uiLimiterDelaySG1.ShowCaption = True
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
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatProtectionPickup)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiStatProtectionTransfer)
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
        'uiStatProtectionPickup
        '
        resources.ApplyResources(Me.uiStatProtectionPickup, "uiStatProtectionPickup")
        Me.uiStatProtectionPickup.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionPickup.Name = "uiStatProtectionPickup"
        Me.uiStatProtectionPickup.TabStop = False
        '
        'uiStatProtectionTransfer
        '
        resources.ApplyResources(Me.uiStatProtectionTransfer, "uiStatProtectionTransfer")
        Me.uiStatProtectionTransfer.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionTransfer.Name = "uiStatProtectionTransfer"
        Me.uiStatProtectionTransfer.TabStop = False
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
        'VARLConfigurationView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiHelp)
        Me.Controls.Add(Me.FlowLayoutPanel7)
        Me.Controls.Add(Me.uiFileRamFlash)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "VARLConfigurationView"
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiProtectionGroupSG1.ResumeLayout(False)
        Me.uiProtectionGroupSG1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiLimiterGroupSG0.ResumeLayout(False)
        Me.uiLimiterGroupSG0.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiProtectionGroupSG0.ResumeLayout(False)
        Me.uiProtectionGroupSG0.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiLimiterGroupSG1.ResumeLayout(False)
        Me.uiLimiterGroupSG1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.uiStatusGroup.ResumeLayout(False)
        Me.uiStatusGroup.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiEnabled As BaslerLEDAndLabel
    Private WithEvents uiEnableLimiter As EZCheckBox
    Private WithEvents uiEnableProtection As EZCheckBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiProtectionGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG1 As BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTransferDelaySG1 As BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG1 As BaslerTextBoxWithUnits
    Private WithEvents uiLimiterGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLimiterPickupSG0 As BaslerTextBoxWithUnits
    Private WithEvents uiLimiterDelaySG0 As BaslerTextBoxWithUnits
    Private WithEvents uiProtectionGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG0 As BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTransferDelaySG0 As BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG0 As BaslerTextBoxWithUnits
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiSG1Active As BaslerLEDAndLabel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiSG0Active As BaslerLEDAndLabel
    Private WithEvents uiLimiterGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLimiterPickupSG1 As BaslerTextBoxWithUnits
    Private WithEvents uiLimiterDelaySG1 As BaslerTextBoxWithUnits
    Private WithEvents uiStatusGroup As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiStatLimiterPickup As BaslerLEDAndLabel
    Private WithEvents uiStatLimiterTimeout As BaslerLEDAndLabel
    Private WithEvents uiStatProtectionPickup As BaslerLEDAndLabel
    Private WithEvents uiStatProtectionTransfer As BaslerLEDAndLabel
    Private WithEvents uiStatProtectionTrip As BaslerLEDAndLabel
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiFileRamFlash As FileRamFlashUC
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiXferEnable As EZCheckBox
End Class
