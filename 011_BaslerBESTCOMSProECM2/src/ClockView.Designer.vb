<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ClockView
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
  Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClockView))
  Me.uiFlowTop = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiFileRamFlash = New MainLibrary.FileRamFlashUC()
  Me.uiHelp = New System.Windows.Forms.Button()
  Me.uiTimeZoneOffsetGrp = New System.Windows.Forms.GroupBox()
  Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiUtcOffsetHour = New MainLibrary.EZTextBoxBasic()
  Me.uiUtcOffsetMinute = New MainLibrary.EZTextBoxBasic()
  Me.uiGrpMain = New System.Windows.Forms.GroupBox()
  Me.uiEndDayGrp = New System.Windows.Forms.GroupBox()
  Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiFinishMonth = New MainLibrary.EZComboBox()
  Me.uiFixedFinishDay = New MainLibrary.EZComboBox()
  Me.uiFloatFinishWeek = New MainLibrary.EZComboBox()
  Me.uiFloatFinishDay = New MainLibrary.EZComboBox()
  Me.uiFinishHour = New MainLibrary.EZTextBoxBasic()
  Me.uiFinishMin = New MainLibrary.EZTextBoxBasic()
  Me.uiStartDayGrp = New System.Windows.Forms.GroupBox()
  Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiStartMonth = New MainLibrary.EZComboBox()
  Me.uiFixedStartDay = New MainLibrary.EZComboBox()
  Me.uiFloatStartWeek = New MainLibrary.EZComboBox()
  Me.uiFloatStartDay = New MainLibrary.EZComboBox()
  Me.uiStartHour = New MainLibrary.EZTextBoxBasic()
  Me.uiStart = New MainLibrary.EZTextBoxBasic()
  Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
  Me.gpbDSTConfig = New System.Windows.Forms.GroupBox()
  Me.cbbDSTConfig = New System.Windows.Forms.ComboBox()
  Me.gpbTimRef = New System.Windows.Forms.GroupBox()
  Me.rdbRespToUTCTime = New System.Windows.Forms.RadioButton()
  Me.rdbRespToLocalTime = New System.Windows.Forms.RadioButton()
  Me.uiBiasSetupGrp = New System.Windows.Forms.GroupBox()
  Me.uiFlowBias = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiBiasHour = New MainLibrary.EZTextBoxBasic()
  Me.uiBiasMin = New MainLibrary.EZTextBoxBasic()
  Me.uiTimePrioritySetupGrp = New System.Windows.Forms.GroupBox()
  Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiTimePriority = New MainLibrary.MultiSelect()
  Me.uiNTPAddressGrp = New System.Windows.Forms.GroupBox()
  Me.uiNtpAddr = New MainLibrary.EZIPAddressControl()
  Me.uiIrigGrp = New System.Windows.Forms.GroupBox()
  Me.uiIrigFormat = New DevExpress.XtraEditors.RadioGroup()
  Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
  Me.uiFlowTop.SuspendLayout()
  Me.uiTimeZoneOffsetGrp.SuspendLayout()
  Me.uiFlow.SuspendLayout()
  Me.uiGrpMain.SuspendLayout()
  Me.uiEndDayGrp.SuspendLayout()
  Me.FlowLayoutPanel3.SuspendLayout()
  Me.uiStartDayGrp.SuspendLayout()
  Me.FlowLayoutPanel2.SuspendLayout()
  Me.FlowLayoutPanel1.SuspendLayout()
  Me.gpbDSTConfig.SuspendLayout()
  Me.gpbTimRef.SuspendLayout()
  Me.uiBiasSetupGrp.SuspendLayout()
  Me.uiFlowBias.SuspendLayout()
  Me.uiTimePrioritySetupGrp.SuspendLayout()
  Me.FlowLayoutPanel5.SuspendLayout()
  Me.uiNTPAddressGrp.SuspendLayout()
  Me.uiIrigGrp.SuspendLayout()
  CType(Me.uiIrigFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
  Me.FlowLayoutPanel4.SuspendLayout()
  Me.SuspendLayout()
  '
  'uiFlowTop
  '
  Me.uiFlowTop.Controls.Add(Me.uiFileRamFlash)
  Me.uiFlowTop.Controls.Add(Me.uiHelp)
  resources.ApplyResources(Me.uiFlowTop, "uiFlowTop")
  Me.uiFlowTop.Name = "uiFlowTop"
  '
  'uiFileRamFlash
  '
  resources.ApplyResources(Me.uiFileRamFlash, "uiFileRamFlash")
  Me.uiFileRamFlash.Name = "uiFileRamFlash"
  Me.uiFileRamFlash.Orientation = MainLibrary.FileRamFlashUC.FileRamFlashLayout.Horizontal
  '
  'uiHelp
  '
  Me.uiHelp.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
  resources.ApplyResources(Me.uiHelp, "uiHelp")
  Me.uiHelp.Name = "uiHelp"
  Me.uiHelp.UseVisualStyleBackColor = True
  '
  'uiTimeZoneOffsetGrp
  '
  resources.ApplyResources(Me.uiTimeZoneOffsetGrp, "uiTimeZoneOffsetGrp")
  Me.uiTimeZoneOffsetGrp.Controls.Add(Me.uiFlow)
  Me.uiTimeZoneOffsetGrp.Name = "uiTimeZoneOffsetGrp"
  Me.uiTimeZoneOffsetGrp.TabStop = False
  '
  'uiFlow
  '
  resources.ApplyResources(Me.uiFlow, "uiFlow")
  Me.uiFlow.Controls.Add(Me.uiUtcOffsetHour)
  Me.uiFlow.Controls.Add(Me.uiUtcOffsetMinute)
  Me.uiFlow.Name = "uiFlow"
  '
  'uiUtcOffsetHour
  '
  resources.ApplyResources(Me.uiUtcOffsetHour, "uiUtcOffsetHour")
  Me.uiUtcOffsetHour.BackColor = System.Drawing.SystemColors.Control
  Me.uiUtcOffsetHour.Name = "uiUtcOffsetHour"
  Me.uiUtcOffsetHour.ShowCaption = True
  Me.uiUtcOffsetHour.TextBoxWidth = 40
  '
  'uiUtcOffsetMinute
  '
  resources.ApplyResources(Me.uiUtcOffsetMinute, "uiUtcOffsetMinute")
  Me.uiUtcOffsetMinute.BackColor = System.Drawing.SystemColors.Control
  Me.uiUtcOffsetMinute.Name = "uiUtcOffsetMinute"
  Me.uiUtcOffsetMinute.ShowCaption = True
  Me.uiUtcOffsetMinute.TextBoxWidth = 40
  '
  'uiGrpMain
  '
  resources.ApplyResources(Me.uiGrpMain, "uiGrpMain")
  Me.uiGrpMain.Controls.Add(Me.uiEndDayGrp)
  Me.uiGrpMain.Controls.Add(Me.uiStartDayGrp)
  Me.uiGrpMain.Controls.Add(Me.FlowLayoutPanel1)
  Me.uiGrpMain.Name = "uiGrpMain"
  Me.uiGrpMain.TabStop = False
  '
  'uiEndDayGrp
  '
  resources.ApplyResources(Me.uiEndDayGrp, "uiEndDayGrp")
  Me.uiEndDayGrp.Controls.Add(Me.FlowLayoutPanel3)
  Me.uiEndDayGrp.Name = "uiEndDayGrp"
  Me.uiEndDayGrp.TabStop = False
  '
  'FlowLayoutPanel3
  '
  resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
  Me.FlowLayoutPanel3.BackColor = System.Drawing.SystemColors.Control
  Me.FlowLayoutPanel3.Controls.Add(Me.uiFinishMonth)
  Me.FlowLayoutPanel3.Controls.Add(Me.uiFixedFinishDay)
  Me.FlowLayoutPanel3.Controls.Add(Me.uiFloatFinishWeek)
  Me.FlowLayoutPanel3.Controls.Add(Me.uiFloatFinishDay)
  Me.FlowLayoutPanel3.Controls.Add(Me.uiFinishHour)
  Me.FlowLayoutPanel3.Controls.Add(Me.uiFinishMin)
  Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
  '
  'uiFinishMonth
  '
  resources.ApplyResources(Me.uiFinishMonth, "uiFinishMonth")
  Me.uiFinishMonth.BackColor = System.Drawing.SystemColors.Control
  Me.uiFinishMonth.ComboBoxControlEnable = True
  Me.uiFinishMonth.Name = "uiFinishMonth"
  '
  'uiFixedFinishDay
  '
  resources.ApplyResources(Me.uiFixedFinishDay, "uiFixedFinishDay")
  Me.uiFixedFinishDay.BackColor = System.Drawing.SystemColors.Control
  Me.uiFixedFinishDay.ComboBoxControlEnable = True
  Me.uiFixedFinishDay.Name = "uiFixedFinishDay"
  '
  'uiFloatFinishWeek
  '
  resources.ApplyResources(Me.uiFloatFinishWeek, "uiFloatFinishWeek")
  Me.uiFloatFinishWeek.BackColor = System.Drawing.SystemColors.Control
  Me.uiFloatFinishWeek.ComboBoxControlEnable = True
  Me.uiFloatFinishWeek.Name = "uiFloatFinishWeek"
  '
  'uiFloatFinishDay
  '
  resources.ApplyResources(Me.uiFloatFinishDay, "uiFloatFinishDay")
  Me.uiFloatFinishDay.BackColor = System.Drawing.SystemColors.Control
  Me.uiFloatFinishDay.ComboBoxControlEnable = True
  Me.uiFloatFinishDay.Name = "uiFloatFinishDay"
  '
  'uiFinishHour
  '
  resources.ApplyResources(Me.uiFinishHour, "uiFinishHour")
  Me.uiFinishHour.BackColor = System.Drawing.SystemColors.Control
  Me.uiFinishHour.Name = "uiFinishHour"
  Me.uiFinishHour.ShowCaption = True
  Me.uiFinishHour.TextBoxWidth = 40
  '
  'uiFinishMin
  '
  resources.ApplyResources(Me.uiFinishMin, "uiFinishMin")
  Me.uiFinishMin.BackColor = System.Drawing.SystemColors.Control
  Me.uiFinishMin.Name = "uiFinishMin"
  Me.uiFinishMin.ShowCaption = True
  Me.uiFinishMin.TextBoxWidth = 40
  '
  'uiStartDayGrp
  '
  resources.ApplyResources(Me.uiStartDayGrp, "uiStartDayGrp")
  Me.uiStartDayGrp.Controls.Add(Me.FlowLayoutPanel2)
  Me.uiStartDayGrp.Name = "uiStartDayGrp"
  Me.uiStartDayGrp.TabStop = False
  '
  'FlowLayoutPanel2
  '
  resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
  Me.FlowLayoutPanel2.BackColor = System.Drawing.SystemColors.Control
  Me.FlowLayoutPanel2.Controls.Add(Me.uiStartMonth)
  Me.FlowLayoutPanel2.Controls.Add(Me.uiFixedStartDay)
  Me.FlowLayoutPanel2.Controls.Add(Me.uiFloatStartWeek)
  Me.FlowLayoutPanel2.Controls.Add(Me.uiFloatStartDay)
  Me.FlowLayoutPanel2.Controls.Add(Me.uiStartHour)
  Me.FlowLayoutPanel2.Controls.Add(Me.uiStart)
  Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
  '
  'uiStartMonth
  '
  resources.ApplyResources(Me.uiStartMonth, "uiStartMonth")
  Me.uiStartMonth.BackColor = System.Drawing.SystemColors.Control
  Me.uiStartMonth.ComboBoxControlEnable = True
  Me.uiStartMonth.Name = "uiStartMonth"
  '
  'uiFixedStartDay
  '
  resources.ApplyResources(Me.uiFixedStartDay, "uiFixedStartDay")
  Me.uiFixedStartDay.BackColor = System.Drawing.SystemColors.Control
  Me.uiFixedStartDay.ComboBoxControlEnable = True
  Me.uiFixedStartDay.Name = "uiFixedStartDay"
  '
  'uiFloatStartWeek
  '
  resources.ApplyResources(Me.uiFloatStartWeek, "uiFloatStartWeek")
  Me.uiFloatStartWeek.BackColor = System.Drawing.SystemColors.Control
  Me.uiFloatStartWeek.ComboBoxControlEnable = True
  Me.uiFloatStartWeek.Name = "uiFloatStartWeek"
  '
  'uiFloatStartDay
  '
  resources.ApplyResources(Me.uiFloatStartDay, "uiFloatStartDay")
  Me.uiFloatStartDay.BackColor = System.Drawing.SystemColors.Control
  Me.uiFloatStartDay.ComboBoxControlEnable = True
  Me.uiFloatStartDay.Name = "uiFloatStartDay"
  '
  'uiStartHour
  '
  resources.ApplyResources(Me.uiStartHour, "uiStartHour")
  Me.uiStartHour.BackColor = System.Drawing.SystemColors.Control
  Me.uiStartHour.Name = "uiStartHour"
  Me.uiStartHour.ShowCaption = True
  Me.uiStartHour.TextBoxWidth = 40
  '
  'uiStart
  '
  resources.ApplyResources(Me.uiStart, "uiStart")
  Me.uiStart.BackColor = System.Drawing.SystemColors.Control
  Me.uiStart.Name = "uiStart"
  Me.uiStart.ShowCaption = True
  Me.uiStart.TextBoxWidth = 40
  '
  'FlowLayoutPanel1
  '
  Me.FlowLayoutPanel1.Controls.Add(Me.gpbDSTConfig)
  Me.FlowLayoutPanel1.Controls.Add(Me.gpbTimRef)
  Me.FlowLayoutPanel1.Controls.Add(Me.uiBiasSetupGrp)
  resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
  Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
  '
  'gpbDSTConfig
  '
  Me.gpbDSTConfig.Controls.Add(Me.cbbDSTConfig)
  resources.ApplyResources(Me.gpbDSTConfig, "gpbDSTConfig")
  Me.gpbDSTConfig.Name = "gpbDSTConfig"
  Me.gpbDSTConfig.TabStop = False
  '
  'cbbDSTConfig
  '
  Me.cbbDSTConfig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
  Me.cbbDSTConfig.FormattingEnabled = True
  Me.cbbDSTConfig.Items.AddRange(New Object() {resources.GetString("cbbDSTConfig.Items"), resources.GetString("cbbDSTConfig.Items1"), resources.GetString("cbbDSTConfig.Items2")})
  resources.ApplyResources(Me.cbbDSTConfig, "cbbDSTConfig")
  Me.cbbDSTConfig.Name = "cbbDSTConfig"
  '
  'gpbTimRef
  '
  Me.gpbTimRef.Controls.Add(Me.rdbRespToUTCTime)
  Me.gpbTimRef.Controls.Add(Me.rdbRespToLocalTime)
  resources.ApplyResources(Me.gpbTimRef, "gpbTimRef")
  Me.gpbTimRef.Name = "gpbTimRef"
  Me.gpbTimRef.TabStop = False
  '
  'rdbRespToUTCTime
  '
  resources.ApplyResources(Me.rdbRespToUTCTime, "rdbRespToUTCTime")
  Me.rdbRespToUTCTime.Name = "rdbRespToUTCTime"
  Me.rdbRespToUTCTime.TabStop = True
  Me.rdbRespToUTCTime.UseVisualStyleBackColor = True
  '
  'rdbRespToLocalTime
  '
  resources.ApplyResources(Me.rdbRespToLocalTime, "rdbRespToLocalTime")
  Me.rdbRespToLocalTime.Name = "rdbRespToLocalTime"
  Me.rdbRespToLocalTime.TabStop = True
  Me.rdbRespToLocalTime.UseVisualStyleBackColor = True
  '
  'uiBiasSetupGrp
  '
  Me.uiBiasSetupGrp.Controls.Add(Me.uiFlowBias)
  resources.ApplyResources(Me.uiBiasSetupGrp, "uiBiasSetupGrp")
  Me.uiBiasSetupGrp.Name = "uiBiasSetupGrp"
  Me.uiBiasSetupGrp.TabStop = False
  '
  'uiFlowBias
  '
  resources.ApplyResources(Me.uiFlowBias, "uiFlowBias")
  Me.uiFlowBias.Controls.Add(Me.uiBiasHour)
  Me.uiFlowBias.Controls.Add(Me.uiBiasMin)
  Me.uiFlowBias.Name = "uiFlowBias"
  '
  'uiBiasHour
  '
  resources.ApplyResources(Me.uiBiasHour, "uiBiasHour")
  Me.uiBiasHour.BackColor = System.Drawing.SystemColors.Control
  Me.uiBiasHour.Name = "uiBiasHour"
  Me.uiBiasHour.ShowCaption = True
  Me.uiBiasHour.TextBoxWidth = 40
  '
  'uiBiasMin
  '
  resources.ApplyResources(Me.uiBiasMin, "uiBiasMin")
  Me.uiBiasMin.BackColor = System.Drawing.SystemColors.Control
  Me.uiBiasMin.Name = "uiBiasMin"
  Me.uiBiasMin.ShowCaption = True
  Me.uiBiasMin.TextBoxWidth = 40
  '
  'uiTimePrioritySetupGrp
  '
  resources.ApplyResources(Me.uiTimePrioritySetupGrp, "uiTimePrioritySetupGrp")
  Me.uiTimePrioritySetupGrp.Controls.Add(Me.FlowLayoutPanel5)
  Me.uiTimePrioritySetupGrp.Name = "uiTimePrioritySetupGrp"
  Me.uiTimePrioritySetupGrp.TabStop = False
  '
  'FlowLayoutPanel5
  '
  resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
  Me.FlowLayoutPanel5.Controls.Add(Me.uiTimePriority)
  Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
  '
  'uiTimePriority
  '
  resources.ApplyResources(Me.uiTimePriority, "uiTimePriority")
  Me.uiTimePriority.Name = "uiTimePriority"
  '
  'uiNTPAddressGrp
  '
  resources.ApplyResources(Me.uiNTPAddressGrp, "uiNTPAddressGrp")
  Me.uiNTPAddressGrp.Controls.Add(Me.uiNtpAddr)
  Me.uiNTPAddressGrp.Name = "uiNTPAddressGrp"
  Me.uiNTPAddressGrp.TabStop = False
  '
  'uiNtpAddr
  '
  resources.ApplyResources(Me.uiNtpAddr, "uiNtpAddr")
  Me.uiNtpAddr.IPAddress = CType(resources.GetObject("uiNtpAddr.IPAddress"), System.Net.IPAddress)
  Me.uiNtpAddr.IPAddressText = "0.0.0.0"
  Me.uiNtpAddr.Name = "uiNtpAddr"
  Me.uiNtpAddr.Text = "0.0.0.0"
  '
  'uiIrigGrp
  '
  resources.ApplyResources(Me.uiIrigGrp, "uiIrigGrp")
  Me.uiIrigGrp.Controls.Add(Me.uiIrigFormat)
  Me.uiIrigGrp.Name = "uiIrigGrp"
  Me.uiIrigGrp.TabStop = False
  '
  'uiIrigFormat
  '
  resources.ApplyResources(Me.uiIrigFormat, "uiIrigFormat")
  Me.uiIrigFormat.Name = "uiIrigFormat"
  Me.uiIrigFormat.Properties.Appearance.BackColor = CType(resources.GetObject("uiIrigFormat.Properties.Appearance.BackColor"), System.Drawing.Color)
  Me.uiIrigFormat.Properties.Appearance.Options.UseBackColor = True
  Me.uiIrigFormat.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiIrigFormat.Properties.Items"), Object), resources.GetString("uiIrigFormat.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("uiIrigFormat.Properties.Items2"), Object), resources.GetString("uiIrigFormat.Properties.Items3"))})
  '
  'FlowLayoutPanel4
  '
  resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
  Me.FlowLayoutPanel4.Controls.Add(Me.uiTimePrioritySetupGrp)
  Me.FlowLayoutPanel4.Controls.Add(Me.uiNTPAddressGrp)
  Me.FlowLayoutPanel4.Controls.Add(Me.uiIrigGrp)
  Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
  '
  'ClockView
  '
  Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
  resources.ApplyResources(Me, "$this")
  Me.Controls.Add(Me.FlowLayoutPanel4)
  Me.Controls.Add(Me.uiTimeZoneOffsetGrp)
  Me.Controls.Add(Me.uiGrpMain)
  Me.Controls.Add(Me.uiFlowTop)
  Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
              Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
              Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
              Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
  Me.Name = "ClockView"
  Me.uiFlowTop.ResumeLayout(False)
  Me.uiFlowTop.PerformLayout()
  Me.uiTimeZoneOffsetGrp.ResumeLayout(False)
  Me.uiTimeZoneOffsetGrp.PerformLayout()
  Me.uiFlow.ResumeLayout(False)
  Me.uiFlow.PerformLayout()
  Me.uiGrpMain.ResumeLayout(False)
  Me.uiGrpMain.PerformLayout()
  Me.uiEndDayGrp.ResumeLayout(False)
  Me.uiEndDayGrp.PerformLayout()
  Me.FlowLayoutPanel3.ResumeLayout(False)
  Me.FlowLayoutPanel3.PerformLayout()
  Me.uiStartDayGrp.ResumeLayout(False)
  Me.uiStartDayGrp.PerformLayout()
  Me.FlowLayoutPanel2.ResumeLayout(False)
  Me.FlowLayoutPanel2.PerformLayout()
  Me.FlowLayoutPanel1.ResumeLayout(False)
  Me.gpbDSTConfig.ResumeLayout(False)
  Me.gpbTimRef.ResumeLayout(False)
  Me.gpbTimRef.PerformLayout()
  Me.uiBiasSetupGrp.ResumeLayout(False)
  Me.uiBiasSetupGrp.PerformLayout()
  Me.uiFlowBias.ResumeLayout(False)
  Me.uiFlowBias.PerformLayout()
  Me.uiTimePrioritySetupGrp.ResumeLayout(False)
  Me.uiTimePrioritySetupGrp.PerformLayout()
  Me.FlowLayoutPanel5.ResumeLayout(False)
  Me.uiNTPAddressGrp.ResumeLayout(False)
  Me.uiNTPAddressGrp.PerformLayout()
  Me.uiIrigGrp.ResumeLayout(False)
  CType(Me.uiIrigFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
  Me.FlowLayoutPanel4.ResumeLayout(False)
  Me.FlowLayoutPanel4.PerformLayout()
  Me.ResumeLayout(False)
  Me.PerformLayout()

 End Sub
 Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents uiFlowTop As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents uiStartHour As MainLibrary.EZTextBoxBasic
 Private WithEvents uiStart As MainLibrary.EZTextBoxBasic
 Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents uiFinishHour As MainLibrary.EZTextBoxBasic
 Private WithEvents uiFinishMin As MainLibrary.EZTextBoxBasic
 Private WithEvents uiTimeZoneOffsetGrp As System.Windows.Forms.GroupBox
 Private WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents uiUtcOffsetHour As MainLibrary.EZTextBoxBasic
 Private WithEvents uiUtcOffsetMinute As MainLibrary.EZTextBoxBasic
 Private WithEvents uiFlowBias As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents uiBiasHour As MainLibrary.EZTextBoxBasic
 Private WithEvents uiBiasMin As MainLibrary.EZTextBoxBasic
 Private WithEvents uiTimePrioritySetupGrp As System.Windows.Forms.GroupBox
 Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
 Private WithEvents uiNTPAddressGrp As System.Windows.Forms.GroupBox
 Private WithEvents uiNtpAddr As MainLibrary.EZIPAddressControl
 Private WithEvents uiHelp As System.Windows.Forms.Button
 Private WithEvents gpbDSTConfig As System.Windows.Forms.GroupBox
 Private WithEvents gpbTimRef As System.Windows.Forms.GroupBox
 Friend WithEvents uiFileRamFlash As MainLibrary.FileRamFlashUC
 Friend WithEvents uiStartMonth As MainLibrary.EZComboBox
 Friend WithEvents uiFloatStartWeek As MainLibrary.EZComboBox
 Friend WithEvents uiFloatStartDay As MainLibrary.EZComboBox
 Friend WithEvents uiFinishMonth As MainLibrary.EZComboBox
 Friend WithEvents uiFloatFinishWeek As MainLibrary.EZComboBox
 Friend WithEvents uiFloatFinishDay As MainLibrary.EZComboBox
 Friend WithEvents uiFixedFinishDay As MainLibrary.EZComboBox
 Friend WithEvents uiFixedStartDay As MainLibrary.EZComboBox
 Friend WithEvents uiGrpMain As System.Windows.Forms.GroupBox
 Friend WithEvents uiStartDayGrp As System.Windows.Forms.GroupBox
 Friend WithEvents uiEndDayGrp As System.Windows.Forms.GroupBox
 Friend WithEvents uiBiasSetupGrp As System.Windows.Forms.GroupBox
 Friend WithEvents uiTimePriority As MainLibrary.MultiSelect
 Friend WithEvents cbbDSTConfig As System.Windows.Forms.ComboBox
 Friend WithEvents rdbRespToUTCTime As System.Windows.Forms.RadioButton
 Friend WithEvents rdbRespToLocalTime As System.Windows.Forms.RadioButton
 Friend WithEvents uiIrigFormat As DevExpress.XtraEditors.RadioGroup
 Friend WithEvents uiIrigGrp As System.Windows.Forms.GroupBox

End Class
