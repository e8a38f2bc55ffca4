<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HXLConfigurationView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HXLConfigurationView))
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiStatusGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStatLimiterPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatLimiterActive = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionPickup = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatTransferToRedundant = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiStatProtectionTrip = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLimiterPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiLimiterGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiLimiterPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiActiveSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiActiveSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiProtectionGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiProtectionPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransferDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiProtectionTripDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiIndependentProtectionGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFirstIndProtGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFirstPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiFirstTransferDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSecondIndProtGroupSG0 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiSecondPickupSG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSecondTransferDelaySG0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiIndependentProtectionGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFirstIndProtGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFirstPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiFirstTransferDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSecondIndProtGroupSG1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel12 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiSecondPickupSG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSecondTransferDelaySG1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnabled = New Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel()
        Me.uiEnableLimiter = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiEnableProtection = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiEnableIndependentProtection = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiXferEnable = New Basler.BESTCOMSPro.MainLibrary.EZCheckBox()
        Me.uiFileRamFlash = New Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiStatusGroup.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.uiLimiterGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiProtectionGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiProtectionGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiIndependentProtectionGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.uiFirstIndProtGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.uiSecondIndProtGroupSG0.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.uiIndependentProtectionGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.uiFirstIndProtGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.uiSecondIndProtGroupSG1.SuspendLayout()
        Me.FlowLayoutPanel12.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.SuspendLayout()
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
        'uiStatProtectionTrip
        '
        resources.ApplyResources(Me.uiStatProtectionTrip, "uiStatProtectionTrip")
        Me.uiStatProtectionTrip.BackColor = System.Drawing.SystemColors.Control
        Me.uiStatProtectionTrip.Name = "uiStatProtectionTrip"
        Me.uiStatProtectionTrip.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLimiterGroupSG0, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiActiveSG1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiActiveSG0, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG0, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiProtectionGroupSG1, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiIndependentProtectionGroupSG0, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiIndependentProtectionGroupSG1, 1, 4)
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
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLimiterPickupSG1)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiLimiterPickupSG1
        '
        resources.ApplyResources(Me.uiLimiterPickupSG1, "uiLimiterPickupSG1")
        Me.uiLimiterPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterPickupSG1.Name = "uiLimiterPickupSG1"
        Me.uiLimiterPickupSG1.ShowCaption = True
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
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiLimiterPickupSG0
        '
        resources.ApplyResources(Me.uiLimiterPickupSG0, "uiLimiterPickupSG0")
        Me.uiLimiterPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiLimiterPickupSG0.Name = "uiLimiterPickupSG0"
        Me.uiLimiterPickupSG0.ShowCaption = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiActiveSG1
        '
        resources.ApplyResources(Me.uiActiveSG1, "uiActiveSG1")
        Me.uiActiveSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiActiveSG1.Name = "uiActiveSG1"
        Me.uiActiveSG1.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiActiveSG0
        '
        resources.ApplyResources(Me.uiActiveSG0, "uiActiveSG0")
        Me.uiActiveSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiActiveSG0.Name = "uiActiveSG0"
        Me.uiActiveSG0.TabStop = False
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
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTransferDelaySG0)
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
        'uiTransferDelaySG0
        '
        resources.ApplyResources(Me.uiTransferDelaySG0, "uiTransferDelaySG0")
        Me.uiTransferDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferDelaySG0.Name = "uiTransferDelaySG0"
        Me.uiTransferDelaySG0.ShowCaption = True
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
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTransferDelaySG1)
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
        'uiTransferDelaySG1
        '
        resources.ApplyResources(Me.uiTransferDelaySG1, "uiTransferDelaySG1")
        Me.uiTransferDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiTransferDelaySG1.Name = "uiTransferDelaySG1"
        Me.uiTransferDelaySG1.ShowCaption = True
        '
        'uiProtectionTripDelaySG1
        '
        resources.ApplyResources(Me.uiProtectionTripDelaySG1, "uiProtectionTripDelaySG1")
        Me.uiProtectionTripDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiProtectionTripDelaySG1.Name = "uiProtectionTripDelaySG1"
        Me.uiProtectionTripDelaySG1.ShowCaption = True
        '
        'uiIndependentProtectionGroupSG0
        '
        resources.ApplyResources(Me.uiIndependentProtectionGroupSG0, "uiIndependentProtectionGroupSG0")
        Me.uiIndependentProtectionGroupSG0.Controls.Add(Me.FlowLayoutPanel7)
        Me.uiIndependentProtectionGroupSG0.Name = "uiIndependentProtectionGroupSG0"
        Me.uiIndependentProtectionGroupSG0.TabStop = False
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiFirstIndProtGroupSG0)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiSecondIndProtGroupSG0)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiFirstIndProtGroupSG0
        '
        resources.ApplyResources(Me.uiFirstIndProtGroupSG0, "uiFirstIndProtGroupSG0")
        Me.uiFirstIndProtGroupSG0.Controls.Add(Me.FlowLayoutPanel8)
        Me.uiFirstIndProtGroupSG0.Name = "uiFirstIndProtGroupSG0"
        Me.uiFirstIndProtGroupSG0.TabStop = False
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiFirstPickupSG0)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiFirstTransferDelaySG0)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiFirstPickupSG0
        '
        resources.ApplyResources(Me.uiFirstPickupSG0, "uiFirstPickupSG0")
        Me.uiFirstPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiFirstPickupSG0.Name = "uiFirstPickupSG0"
        Me.uiFirstPickupSG0.ShowCaption = True
        '
        'uiFirstTransferDelaySG0
        '
        resources.ApplyResources(Me.uiFirstTransferDelaySG0, "uiFirstTransferDelaySG0")
        Me.uiFirstTransferDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiFirstTransferDelaySG0.Name = "uiFirstTransferDelaySG0"
        Me.uiFirstTransferDelaySG0.ShowCaption = True
        '
        'uiSecondIndProtGroupSG0
        '
        resources.ApplyResources(Me.uiSecondIndProtGroupSG0, "uiSecondIndProtGroupSG0")
        Me.uiSecondIndProtGroupSG0.Controls.Add(Me.FlowLayoutPanel9)
        Me.uiSecondIndProtGroupSG0.Name = "uiSecondIndProtGroupSG0"
        Me.uiSecondIndProtGroupSG0.TabStop = False
        '
        'FlowLayoutPanel9
        '
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Controls.Add(Me.uiSecondPickupSG0)
        Me.FlowLayoutPanel9.Controls.Add(Me.uiSecondTransferDelaySG0)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'uiSecondPickupSG0
        '
        resources.ApplyResources(Me.uiSecondPickupSG0, "uiSecondPickupSG0")
        Me.uiSecondPickupSG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiSecondPickupSG0.Name = "uiSecondPickupSG0"
        Me.uiSecondPickupSG0.ShowCaption = True
        '
        'uiSecondTransferDelaySG0
        '
        resources.ApplyResources(Me.uiSecondTransferDelaySG0, "uiSecondTransferDelaySG0")
        Me.uiSecondTransferDelaySG0.BackColor = System.Drawing.SystemColors.Control
        Me.uiSecondTransferDelaySG0.Name = "uiSecondTransferDelaySG0"
        Me.uiSecondTransferDelaySG0.ShowCaption = True
        '
        'uiIndependentProtectionGroupSG1
        '
        resources.ApplyResources(Me.uiIndependentProtectionGroupSG1, "uiIndependentProtectionGroupSG1")
        Me.uiIndependentProtectionGroupSG1.Controls.Add(Me.FlowLayoutPanel10)
        Me.uiIndependentProtectionGroupSG1.Name = "uiIndependentProtectionGroupSG1"
        Me.uiIndependentProtectionGroupSG1.TabStop = False
        '
        'FlowLayoutPanel10
        '
        resources.ApplyResources(Me.FlowLayoutPanel10, "FlowLayoutPanel10")
        Me.FlowLayoutPanel10.Controls.Add(Me.uiFirstIndProtGroupSG1)
        Me.FlowLayoutPanel10.Controls.Add(Me.uiSecondIndProtGroupSG1)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        '
        'uiFirstIndProtGroupSG1
        '
        resources.ApplyResources(Me.uiFirstIndProtGroupSG1, "uiFirstIndProtGroupSG1")
        Me.uiFirstIndProtGroupSG1.Controls.Add(Me.FlowLayoutPanel11)
        Me.uiFirstIndProtGroupSG1.Name = "uiFirstIndProtGroupSG1"
        Me.uiFirstIndProtGroupSG1.TabStop = False
        '
        'FlowLayoutPanel11
        '
        resources.ApplyResources(Me.FlowLayoutPanel11, "FlowLayoutPanel11")
        Me.FlowLayoutPanel11.Controls.Add(Me.uiFirstPickupSG1)
        Me.FlowLayoutPanel11.Controls.Add(Me.uiFirstTransferDelaySG1)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        '
        'uiFirstPickupSG1
        '
        resources.ApplyResources(Me.uiFirstPickupSG1, "uiFirstPickupSG1")
        Me.uiFirstPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiFirstPickupSG1.Name = "uiFirstPickupSG1"
        Me.uiFirstPickupSG1.ShowCaption = True
        '
        'uiFirstTransferDelaySG1
        '
        resources.ApplyResources(Me.uiFirstTransferDelaySG1, "uiFirstTransferDelaySG1")
        Me.uiFirstTransferDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiFirstTransferDelaySG1.Name = "uiFirstTransferDelaySG1"
        Me.uiFirstTransferDelaySG1.ShowCaption = True
        '
        'uiSecondIndProtGroupSG1
        '
        resources.ApplyResources(Me.uiSecondIndProtGroupSG1, "uiSecondIndProtGroupSG1")
        Me.uiSecondIndProtGroupSG1.Controls.Add(Me.FlowLayoutPanel12)
        Me.uiSecondIndProtGroupSG1.Name = "uiSecondIndProtGroupSG1"
        Me.uiSecondIndProtGroupSG1.TabStop = False
        '
        'FlowLayoutPanel12
        '
        resources.ApplyResources(Me.FlowLayoutPanel12, "FlowLayoutPanel12")
        Me.FlowLayoutPanel12.Controls.Add(Me.uiSecondPickupSG1)
        Me.FlowLayoutPanel12.Controls.Add(Me.uiSecondTransferDelaySG1)
        Me.FlowLayoutPanel12.Name = "FlowLayoutPanel12"
        '
        'uiSecondPickupSG1
        '
        resources.ApplyResources(Me.uiSecondPickupSG1, "uiSecondPickupSG1")
        Me.uiSecondPickupSG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiSecondPickupSG1.Name = "uiSecondPickupSG1"
        Me.uiSecondPickupSG1.ShowCaption = True
        '
        'uiSecondTransferDelaySG1
        '
        resources.ApplyResources(Me.uiSecondTransferDelaySG1, "uiSecondTransferDelaySG1")
        Me.uiSecondTransferDelaySG1.BackColor = System.Drawing.SystemColors.Control
        Me.uiSecondTransferDelaySG1.Name = "uiSecondTransferDelaySG1"
        Me.uiSecondTransferDelaySG1.ShowCaption = True
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnabled)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnableLimiter)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnableProtection)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiEnableIndependentProtection)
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
        'uiEnableIndependentProtection
        '
        resources.ApplyResources(Me.uiEnableIndependentProtection, "uiEnableIndependentProtection")
        Me.uiEnableIndependentProtection.Name = "uiEnableIndependentProtection"
        '
        'uiXferEnable
        '
        resources.ApplyResources(Me.uiXferEnable, "uiXferEnable")
        Me.uiXferEnable.Name = "uiXferEnable"
        '
        'uiFileRamFlash
        '
        resources.ApplyResources(Me.uiFileRamFlash, "uiFileRamFlash")
        Me.uiFileRamFlash.Name = "uiFileRamFlash"
        Me.uiFileRamFlash.Orientation = Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC.FileRamFlashLayout.Horizontal
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'HXLConfigurationView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "HXLConfigurationView"
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.uiStatusGroup.ResumeLayout(False)
        Me.uiStatusGroup.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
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
        Me.uiIndependentProtectionGroupSG0.ResumeLayout(False)
        Me.uiIndependentProtectionGroupSG0.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.uiFirstIndProtGroupSG0.ResumeLayout(False)
        Me.uiFirstIndProtGroupSG0.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.uiSecondIndProtGroupSG0.ResumeLayout(False)
        Me.uiSecondIndProtGroupSG0.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.uiIndependentProtectionGroupSG1.ResumeLayout(False)
        Me.uiIndependentProtectionGroupSG1.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.uiFirstIndProtGroupSG1.ResumeLayout(False)
        Me.uiFirstIndProtGroupSG1.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.uiSecondIndProtGroupSG1.ResumeLayout(False)
        Me.uiSecondIndProtGroupSG1.PerformLayout()
        Me.FlowLayoutPanel12.ResumeLayout(False)
        Me.FlowLayoutPanel12.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiStatusGroup As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiStatLimiterPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatLimiterActive As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatProtectionPickup As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatTransferToRedundant As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiStatProtectionTrip As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLimiterPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiLimiterGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiLimiterPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiActiveSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiActiveSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiProtectionGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiProtectionPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransferDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiProtectionTripDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiEnabled As Basler.BESTCOMSPro.MainLibrary.BaslerLEDAndLabel
    Private WithEvents uiEnableLimiter As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents uiEnableProtection As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiEnableIndependentProtection As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
    Private WithEvents uiIndependentProtectionGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFirstPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiFirstTransferDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiFirstIndProtGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiSecondIndProtGroupSG0 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiSecondPickupSG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSecondTransferDelaySG0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiIndependentProtectionGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel10 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFirstIndProtGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel11 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiFirstPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiFirstTransferDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSecondIndProtGroupSG1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel12 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiSecondPickupSG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSecondTransferDelaySG1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiFileRamFlash As Basler.BESTCOMSPro.MainLibrary.FileRamFlashUC
    Private WithEvents uiXferEnable As Basler.BESTCOMSPro.MainLibrary.EZCheckBox
End Class
