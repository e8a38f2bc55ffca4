<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PreferencesDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If _database IsNot Nothing Then _database.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PreferencesDialog))
        Me.uiRamRefreshEnable = New System.Windows.Forms.CheckBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.BaslerLabel1 = New System.Windows.Forms.Label()
        Me.uiTabControl = New System.Windows.Forms.TabControl()
        Me.uiGeneralTab = New System.Windows.Forms.TabPage()
        Me.uiSaveAlarmsHistory = New System.Windows.Forms.CheckBox()
        Me.uiResetActivationNotice = New System.Windows.Forms.CheckBox()
        Me.BaslerGroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiUsrDescStatus = New System.Windows.Forms.CheckBox()
        Me.uiUsrDescShowOutOnIn = New System.Windows.Forms.CheckBox()
        Me.uiUsrDescInACTSearch = New System.Windows.Forms.CheckBox()
        Me.uiVerificationTab = New System.Windows.Forms.TabPage()
        Me.uiCommTimeout = New DevExpress.XtraEditors.TextEdit()
        Me.uiCommRetries = New DevExpress.XtraEditors.TextEdit()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiValidateErrorsOnly = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiValidateAll = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiDefaultBridgeAddr = New DevExpress.XtraEditors.TextEdit()
        Me.uiDefaultBrideAddrLbl = New System.Windows.Forms.Label()
        Me.uiValidateOnConnect = New System.Windows.Forms.CheckBox()
        Me.BaslerLabel3 = New System.Windows.Forms.Label()
        Me.uiReadTablesAfterWrite = New System.Windows.Forms.CheckBox()
        Me.uiReadMemAfterWrite = New System.Windows.Forms.CheckBox()
        Me.uiGraphTab = New System.Windows.Forms.TabPage()
        Me.uiTINTTime = New DevExpress.XtraEditors.TextEdit()
        Me.BaslerLabel6 = New System.Windows.Forms.Label()
        Me.BaslerRadioControlContainer1 = New System.Windows.Forms.GroupBox()
        Me.uiConnLinesSmooth = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiConnLinesInterp = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiConnLinesStepped = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiConnLinesNone = New Basler.BESTCOMSPro.CustomControls.BaslerRadioControl()
        Me.uiChangesInGraphSaved = New System.Windows.Forms.CheckBox()
        Me.uiHideGrid = New System.Windows.Forms.CheckBox()
        Me.uiHighlightSelChnl = New System.Windows.Forms.CheckBox()
        Me.uiDisplayDataPoints = New System.Windows.Forms.CheckBox()
        Me.uiSnapCursorToDataPt = New System.Windows.Forms.CheckBox()
        Me.uiDisplayChnlNames = New System.Windows.Forms.CheckBox()
        Me.uiDirectoriesTab = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.BaslerLabel2 = New System.Windows.Forms.Label()
        Me.uiFileType = New Basler.BESTCOMSPro.CustomControls.BaslerComboBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiBrowse = New System.Windows.Forms.Button()
        Me.uiFolderLocation = New Basler.BESTCOMSPro.CustomControls.BaslerTextBox()
        Me.uiFileTypeInfo = New System.Windows.Forms.Label()
        Me.uiRefreshTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiMeterRefreshInterval = New DevExpress.XtraEditors.TextEdit()
        Me.uiMeterRefreshEnable = New System.Windows.Forms.CheckBox()
        Me.uiRamRefreshInterval = New DevExpress.XtraEditors.TextEdit()
        Me.uiRTPollGroup = New System.Windows.Forms.GroupBox()
        Me.uiAutoTuneInterval = New DevExpress.XtraEditors.TextEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiSseDataRefresh = New DevExpress.XtraEditors.TextEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiSseHeaderRefresh = New DevExpress.XtraEditors.TextEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiRtmInterval = New DevExpress.XtraEditors.TextEdit()
        Me.uiRtmIntervalLabel = New System.Windows.Forms.Label()
        Me.uiAlarmsTab = New System.Windows.Forms.TabPage()
        Me.uiAlarmHistoryInterval = New DevExpress.XtraEditors.TextEdit()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uiAlarmRefreshInterval = New DevExpress.XtraEditors.TextEdit()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTabControl.SuspendLayout()
        Me.uiGeneralTab.SuspendLayout()
        Me.BaslerGroupBox3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.uiVerificationTab.SuspendLayout()
        CType(Me.uiCommTimeout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiCommRetries.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiDefaultBridgeAddr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiGraphTab.SuspendLayout()
        CType(Me.uiTINTTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BaslerRadioControlContainer1.SuspendLayout()
        Me.uiDirectoriesTab.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiRefreshTab.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.uiMeterRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiRamRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiRTPollGroup.SuspendLayout()
        CType(Me.uiAutoTuneInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSseDataRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiSseHeaderRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiRtmInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiAlarmsTab.SuspendLayout()
        CType(Me.uiAlarmHistoryInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAlarmRefreshInterval.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiRamRefreshEnable
        '
        resources.ApplyResources(Me.uiRamRefreshEnable, "uiRamRefreshEnable")
        Me.uiRamRefreshEnable.BackColor = System.Drawing.SystemColors.Control
        Me.uiRamRefreshEnable.Name = "uiRamRefreshEnable"
        Me.uiRamRefreshEnable.UseVisualStyleBackColor = False
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'BaslerLabel1
        '
        resources.ApplyResources(Me.BaslerLabel1, "BaslerLabel1")
        Me.BaslerLabel1.Name = "BaslerLabel1"
        '
        'uiTabControl
        '
        Me.uiTabControl.Controls.Add(Me.uiGeneralTab)
        Me.uiTabControl.Controls.Add(Me.uiVerificationTab)
        Me.uiTabControl.Controls.Add(Me.uiGraphTab)
        Me.uiTabControl.Controls.Add(Me.uiDirectoriesTab)
        Me.uiTabControl.Controls.Add(Me.uiRefreshTab)
        Me.uiTabControl.Controls.Add(Me.uiAlarmsTab)
        resources.ApplyResources(Me.uiTabControl, "uiTabControl")
        Me.uiTabControl.Multiline = True
        Me.uiTabControl.Name = "uiTabControl"
        Me.uiTabControl.SelectedIndex = 0
        '
        'uiGeneralTab
        '
        Me.uiGeneralTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiGeneralTab.Controls.Add(Me.uiSaveAlarmsHistory)
        Me.uiGeneralTab.Controls.Add(Me.uiResetActivationNotice)
        Me.uiGeneralTab.Controls.Add(Me.BaslerGroupBox3)
        resources.ApplyResources(Me.uiGeneralTab, "uiGeneralTab")
        Me.uiGeneralTab.Name = "uiGeneralTab"
        '
        'uiSaveAlarmsHistory
        '
        resources.ApplyResources(Me.uiSaveAlarmsHistory, "uiSaveAlarmsHistory")
        Me.uiSaveAlarmsHistory.Name = "uiSaveAlarmsHistory"
        Me.uiSaveAlarmsHistory.UseVisualStyleBackColor = True
        '
        'uiResetActivationNotice
        '
        resources.ApplyResources(Me.uiResetActivationNotice, "uiResetActivationNotice")
        Me.uiResetActivationNotice.Name = "uiResetActivationNotice"
        Me.uiResetActivationNotice.UseVisualStyleBackColor = True
        '
        'BaslerGroupBox3
        '
        Me.BaslerGroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.BaslerGroupBox3.Controls.Add(Me.FlowLayoutPanel5)
        Me.BaslerGroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.BaslerGroupBox3, "BaslerGroupBox3")
        Me.BaslerGroupBox3.Name = "BaslerGroupBox3"
        Me.BaslerGroupBox3.TabStop = False
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.Controls.Add(Me.uiUsrDescStatus)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiUsrDescShowOutOnIn)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiUsrDescInACTSearch)
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiUsrDescStatus
        '
        resources.ApplyResources(Me.uiUsrDescStatus, "uiUsrDescStatus")
        Me.uiUsrDescStatus.Name = "uiUsrDescStatus"
        Me.uiUsrDescStatus.UseVisualStyleBackColor = True
        '
        'uiUsrDescShowOutOnIn
        '
        Me.uiUsrDescShowOutOnIn.AutoEllipsis = True
        resources.ApplyResources(Me.uiUsrDescShowOutOnIn, "uiUsrDescShowOutOnIn")
        Me.uiUsrDescShowOutOnIn.Name = "uiUsrDescShowOutOnIn"
        Me.uiUsrDescShowOutOnIn.UseVisualStyleBackColor = True
        '
        'uiUsrDescInACTSearch
        '
        resources.ApplyResources(Me.uiUsrDescInACTSearch, "uiUsrDescInACTSearch")
        Me.uiUsrDescInACTSearch.Name = "uiUsrDescInACTSearch"
        Me.uiUsrDescInACTSearch.UseVisualStyleBackColor = True
        '
        'uiVerificationTab
        '
        Me.uiVerificationTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiVerificationTab.Controls.Add(Me.uiCommTimeout)
        Me.uiVerificationTab.Controls.Add(Me.uiCommRetries)
        Me.uiVerificationTab.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiVerificationTab.Controls.Add(Me.Label1)
        Me.uiVerificationTab.Controls.Add(Me.uiDefaultBridgeAddr)
        Me.uiVerificationTab.Controls.Add(Me.uiDefaultBrideAddrLbl)
        Me.uiVerificationTab.Controls.Add(Me.uiValidateOnConnect)
        Me.uiVerificationTab.Controls.Add(Me.BaslerLabel3)
        Me.uiVerificationTab.Controls.Add(Me.uiReadTablesAfterWrite)
        Me.uiVerificationTab.Controls.Add(Me.uiReadMemAfterWrite)
        resources.ApplyResources(Me.uiVerificationTab, "uiVerificationTab")
        Me.uiVerificationTab.Name = "uiVerificationTab"
        '
        'uiCommTimeout
        '
        resources.ApplyResources(Me.uiCommTimeout, "uiCommTimeout")
        Me.uiCommTimeout.Name = "uiCommTimeout"
        Me.uiCommTimeout.Properties.Mask.EditMask = resources.GetString("uiCommTimeout.Properties.Mask.EditMask")
        Me.uiCommTimeout.Properties.Mask.MaskType = CType(resources.GetObject("uiCommTimeout.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiCommTimeout.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiCommTimeout.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiCommRetries
        '
        resources.ApplyResources(Me.uiCommRetries, "uiCommRetries")
        Me.uiCommRetries.Name = "uiCommRetries"
        Me.uiCommRetries.Properties.Mask.EditMask = resources.GetString("uiCommRetries.Properties.Mask.EditMask")
        Me.uiCommRetries.Properties.Mask.MaskType = CType(resources.GetObject("uiCommRetries.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiCommRetries.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiCommRetries.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiValidateErrorsOnly)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiValidateAll)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiValidateErrorsOnly
        '
        resources.ApplyResources(Me.uiValidateErrorsOnly, "uiValidateErrorsOnly")
        Me.uiValidateErrorsOnly.Name = "uiValidateErrorsOnly"
        Me.uiValidateErrorsOnly.TabStop = True
        Me.uiValidateErrorsOnly.UseVisualStyleBackColor = True
        '
        'uiValidateAll
        '
        resources.ApplyResources(Me.uiValidateAll, "uiValidateAll")
        Me.uiValidateAll.Name = "uiValidateAll"
        Me.uiValidateAll.TabStop = True
        Me.uiValidateAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiDefaultBridgeAddr
        '
        resources.ApplyResources(Me.uiDefaultBridgeAddr, "uiDefaultBridgeAddr")
        Me.uiDefaultBridgeAddr.Name = "uiDefaultBridgeAddr"
        Me.uiDefaultBridgeAddr.Properties.Mask.EditMask = resources.GetString("uiDefaultBridgeAddr.Properties.Mask.EditMask")
        Me.uiDefaultBridgeAddr.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiDefaultBridgeAddr.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiDefaultBridgeAddr.Properties.Mask.MaskType = CType(resources.GetObject("uiDefaultBridgeAddr.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiDefaultBridgeAddr.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiDefaultBridgeAddr.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiDefaultBrideAddrLbl
        '
        resources.ApplyResources(Me.uiDefaultBrideAddrLbl, "uiDefaultBrideAddrLbl")
        Me.uiDefaultBrideAddrLbl.Name = "uiDefaultBrideAddrLbl"
        '
        'uiValidateOnConnect
        '
        resources.ApplyResources(Me.uiValidateOnConnect, "uiValidateOnConnect")
        Me.uiValidateOnConnect.Name = "uiValidateOnConnect"
        Me.uiValidateOnConnect.UseVisualStyleBackColor = True
        '
        'BaslerLabel3
        '
        resources.ApplyResources(Me.BaslerLabel3, "BaslerLabel3")
        Me.BaslerLabel3.Name = "BaslerLabel3"
        '
        'uiReadTablesAfterWrite
        '
        resources.ApplyResources(Me.uiReadTablesAfterWrite, "uiReadTablesAfterWrite")
        Me.uiReadTablesAfterWrite.Name = "uiReadTablesAfterWrite"
        Me.uiReadTablesAfterWrite.UseVisualStyleBackColor = True
        '
        'uiReadMemAfterWrite
        '
        resources.ApplyResources(Me.uiReadMemAfterWrite, "uiReadMemAfterWrite")
        Me.uiReadMemAfterWrite.Name = "uiReadMemAfterWrite"
        Me.uiReadMemAfterWrite.UseVisualStyleBackColor = True
        '
        'uiGraphTab
        '
        Me.uiGraphTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiGraphTab.Controls.Add(Me.uiTINTTime)
        Me.uiGraphTab.Controls.Add(Me.BaslerLabel6)
        Me.uiGraphTab.Controls.Add(Me.BaslerRadioControlContainer1)
        Me.uiGraphTab.Controls.Add(Me.uiChangesInGraphSaved)
        Me.uiGraphTab.Controls.Add(Me.uiHideGrid)
        Me.uiGraphTab.Controls.Add(Me.uiHighlightSelChnl)
        Me.uiGraphTab.Controls.Add(Me.uiDisplayDataPoints)
        Me.uiGraphTab.Controls.Add(Me.uiSnapCursorToDataPt)
        Me.uiGraphTab.Controls.Add(Me.uiDisplayChnlNames)
        resources.ApplyResources(Me.uiGraphTab, "uiGraphTab")
        Me.uiGraphTab.Name = "uiGraphTab"
        '
        'uiTINTTime
        '
        resources.ApplyResources(Me.uiTINTTime, "uiTINTTime")
        Me.uiTINTTime.Name = "uiTINTTime"
        Me.uiTINTTime.Properties.Mask.EditMask = resources.GetString("uiTINTTime.Properties.Mask.EditMask")
        Me.uiTINTTime.Properties.Mask.MaskType = CType(resources.GetObject("uiTINTTime.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiTINTTime.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiTINTTime.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'BaslerLabel6
        '
        resources.ApplyResources(Me.BaslerLabel6, "BaslerLabel6")
        Me.BaslerLabel6.Name = "BaslerLabel6"
        '
        'BaslerRadioControlContainer1
        '
        Me.BaslerRadioControlContainer1.Controls.Add(Me.uiConnLinesSmooth)
        Me.BaslerRadioControlContainer1.Controls.Add(Me.uiConnLinesInterp)
        Me.BaslerRadioControlContainer1.Controls.Add(Me.uiConnLinesStepped)
        Me.BaslerRadioControlContainer1.Controls.Add(Me.uiConnLinesNone)
        Me.BaslerRadioControlContainer1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.BaslerRadioControlContainer1, "BaslerRadioControlContainer1")
        Me.BaslerRadioControlContainer1.Name = "BaslerRadioControlContainer1"
        Me.BaslerRadioControlContainer1.TabStop = False
        '
        'uiConnLinesSmooth
        '
        resources.ApplyResources(Me.uiConnLinesSmooth, "uiConnLinesSmooth")
        Me.uiConnLinesSmooth.Name = "uiConnLinesSmooth"
        Me.uiConnLinesSmooth.TabStop = True
        Me.uiConnLinesSmooth.UseVisualStyleBackColor = True
        '
        'uiConnLinesInterp
        '
        resources.ApplyResources(Me.uiConnLinesInterp, "uiConnLinesInterp")
        Me.uiConnLinesInterp.Name = "uiConnLinesInterp"
        Me.uiConnLinesInterp.TabStop = True
        Me.uiConnLinesInterp.UseVisualStyleBackColor = True
        '
        'uiConnLinesStepped
        '
        resources.ApplyResources(Me.uiConnLinesStepped, "uiConnLinesStepped")
        Me.uiConnLinesStepped.Name = "uiConnLinesStepped"
        Me.uiConnLinesStepped.TabStop = True
        Me.uiConnLinesStepped.UseVisualStyleBackColor = True
        '
        'uiConnLinesNone
        '
        resources.ApplyResources(Me.uiConnLinesNone, "uiConnLinesNone")
        Me.uiConnLinesNone.Name = "uiConnLinesNone"
        Me.uiConnLinesNone.TabStop = True
        Me.uiConnLinesNone.UseVisualStyleBackColor = True
        '
        'uiChangesInGraphSaved
        '
        resources.ApplyResources(Me.uiChangesInGraphSaved, "uiChangesInGraphSaved")
        Me.uiChangesInGraphSaved.Name = "uiChangesInGraphSaved"
        Me.uiChangesInGraphSaved.UseVisualStyleBackColor = True
        '
        'uiHideGrid
        '
        resources.ApplyResources(Me.uiHideGrid, "uiHideGrid")
        Me.uiHideGrid.Name = "uiHideGrid"
        Me.uiHideGrid.UseVisualStyleBackColor = True
        '
        'uiHighlightSelChnl
        '
        resources.ApplyResources(Me.uiHighlightSelChnl, "uiHighlightSelChnl")
        Me.uiHighlightSelChnl.Name = "uiHighlightSelChnl"
        Me.uiHighlightSelChnl.UseVisualStyleBackColor = True
        '
        'uiDisplayDataPoints
        '
        resources.ApplyResources(Me.uiDisplayDataPoints, "uiDisplayDataPoints")
        Me.uiDisplayDataPoints.Name = "uiDisplayDataPoints"
        Me.uiDisplayDataPoints.UseVisualStyleBackColor = True
        '
        'uiSnapCursorToDataPt
        '
        resources.ApplyResources(Me.uiSnapCursorToDataPt, "uiSnapCursorToDataPt")
        Me.uiSnapCursorToDataPt.Name = "uiSnapCursorToDataPt"
        Me.uiSnapCursorToDataPt.UseVisualStyleBackColor = True
        '
        'uiDisplayChnlNames
        '
        resources.ApplyResources(Me.uiDisplayChnlNames, "uiDisplayChnlNames")
        Me.uiDisplayChnlNames.Name = "uiDisplayChnlNames"
        Me.uiDisplayChnlNames.UseVisualStyleBackColor = True
        '
        'uiDirectoriesTab
        '
        Me.uiDirectoriesTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiDirectoriesTab.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiDirectoriesTab.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiDirectoriesTab.Controls.Add(Me.uiFolderLocation)
        Me.uiDirectoriesTab.Controls.Add(Me.uiFileTypeInfo)
        resources.ApplyResources(Me.uiDirectoriesTab, "uiDirectoriesTab")
        Me.uiDirectoriesTab.Name = "uiDirectoriesTab"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.BaslerLabel2)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiFileType)
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'BaslerLabel2
        '
        resources.ApplyResources(Me.BaslerLabel2, "BaslerLabel2")
        Me.BaslerLabel2.Name = "BaslerLabel2"
        '
        'uiFileType
        '
        Me.uiFileType.DisableMouseWheelScrool = True
        Me.uiFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.uiFileType, "uiFileType")
        Me.uiFileType.FormattingEnabled = True
        Me.uiFileType.Name = "uiFileType"
        Me.uiFileType.OldState = 0
        Me.uiFileType.Tag1 = Nothing
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.uiBrowse)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiBrowse
        '
        resources.ApplyResources(Me.uiBrowse, "uiBrowse")
        Me.uiBrowse.Name = "uiBrowse"
        Me.uiBrowse.UseVisualStyleBackColor = True
        '
        'uiFolderLocation
        '
        Me.uiFolderLocation.DeviceData = ""
        Me.uiFolderLocation.IsValidObject = False
        resources.ApplyResources(Me.uiFolderLocation, "uiFolderLocation")
        Me.uiFolderLocation.Name = "uiFolderLocation"
        '
        'uiFileTypeInfo
        '
        resources.ApplyResources(Me.uiFileTypeInfo, "uiFileTypeInfo")
        Me.uiFileTypeInfo.Name = "uiFileTypeInfo"
        '
        'uiRefreshTab
        '
        Me.uiRefreshTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiRefreshTab.Controls.Add(Me.TableLayoutPanel1)
        Me.uiRefreshTab.Controls.Add(Me.uiRTPollGroup)
        resources.ApplyResources(Me.uiRefreshTab, "uiRefreshTab")
        Me.uiRefreshTab.Name = "uiRefreshTab"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiRamRefreshEnable, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BaslerLabel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMeterRefreshInterval, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMeterRefreshEnable, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiRamRefreshInterval, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiMeterRefreshInterval
        '
        resources.ApplyResources(Me.uiMeterRefreshInterval, "uiMeterRefreshInterval")
        Me.uiMeterRefreshInterval.Name = "uiMeterRefreshInterval"
        Me.uiMeterRefreshInterval.Properties.Mask.EditMask = resources.GetString("uiMeterRefreshInterval.Properties.Mask.EditMask")
        Me.uiMeterRefreshInterval.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiMeterRefreshInterval.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiMeterRefreshInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiMeterRefreshInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiMeterRefreshInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiMeterRefreshInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiMeterRefreshInterval.Properties.ValidateOnEnterKey = True
        '
        'uiMeterRefreshEnable
        '
        resources.ApplyResources(Me.uiMeterRefreshEnable, "uiMeterRefreshEnable")
        Me.uiMeterRefreshEnable.BackColor = System.Drawing.SystemColors.Control
        Me.uiMeterRefreshEnable.Name = "uiMeterRefreshEnable"
        Me.uiMeterRefreshEnable.UseVisualStyleBackColor = False
        '
        'uiRamRefreshInterval
        '
        resources.ApplyResources(Me.uiRamRefreshInterval, "uiRamRefreshInterval")
        Me.uiRamRefreshInterval.Name = "uiRamRefreshInterval"
        Me.uiRamRefreshInterval.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiRamRefreshInterval.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiRamRefreshInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiRamRefreshInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRamRefreshInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRamRefreshInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiRamRefreshInterval.Properties.ValidateOnEnterKey = True
        '
        'uiRTPollGroup
        '
        Me.uiRTPollGroup.Controls.Add(Me.uiAutoTuneInterval)
        Me.uiRTPollGroup.Controls.Add(Me.Label2)
        Me.uiRTPollGroup.Controls.Add(Me.uiSseDataRefresh)
        Me.uiRTPollGroup.Controls.Add(Me.Label4)
        Me.uiRTPollGroup.Controls.Add(Me.uiSseHeaderRefresh)
        Me.uiRTPollGroup.Controls.Add(Me.Label3)
        Me.uiRTPollGroup.Controls.Add(Me.uiRtmInterval)
        Me.uiRTPollGroup.Controls.Add(Me.uiRtmIntervalLabel)
        resources.ApplyResources(Me.uiRTPollGroup, "uiRTPollGroup")
        Me.uiRTPollGroup.Name = "uiRTPollGroup"
        Me.uiRTPollGroup.TabStop = False
        '
        'uiAutoTuneInterval
        '
        resources.ApplyResources(Me.uiAutoTuneInterval, "uiAutoTuneInterval")
        Me.uiAutoTuneInterval.Name = "uiAutoTuneInterval"
        Me.uiAutoTuneInterval.Properties.Mask.EditMask = resources.GetString("uiAutoTuneInterval.Properties.Mask.EditMask")
        Me.uiAutoTuneInterval.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiAutoTuneInterval.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiAutoTuneInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiAutoTuneInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAutoTuneInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAutoTuneInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiAutoTuneInterval.Properties.ValidateOnEnterKey = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiSseDataRefresh
        '
        resources.ApplyResources(Me.uiSseDataRefresh, "uiSseDataRefresh")
        Me.uiSseDataRefresh.Name = "uiSseDataRefresh"
        Me.uiSseDataRefresh.Properties.Appearance.Options.UseFont = True
        Me.uiSseDataRefresh.Properties.Mask.EditMask = resources.GetString("uiSseDataRefresh.Properties.Mask.EditMask")
        Me.uiSseDataRefresh.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiSseDataRefresh.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiSseDataRefresh.Properties.Mask.MaskType = CType(resources.GetObject("uiSseDataRefresh.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiSseDataRefresh.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiSseDataRefresh.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiSseDataRefresh.Properties.ValidateOnEnterKey = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiSseHeaderRefresh
        '
        resources.ApplyResources(Me.uiSseHeaderRefresh, "uiSseHeaderRefresh")
        Me.uiSseHeaderRefresh.Name = "uiSseHeaderRefresh"
        Me.uiSseHeaderRefresh.Properties.Appearance.Options.UseFont = True
        Me.uiSseHeaderRefresh.Properties.Mask.EditMask = resources.GetString("uiSseHeaderRefresh.Properties.Mask.EditMask")
        Me.uiSseHeaderRefresh.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiSseHeaderRefresh.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiSseHeaderRefresh.Properties.Mask.MaskType = CType(resources.GetObject("uiSseHeaderRefresh.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiSseHeaderRefresh.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiSseHeaderRefresh.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiSseHeaderRefresh.Properties.ValidateOnEnterKey = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiRtmInterval
        '
        resources.ApplyResources(Me.uiRtmInterval, "uiRtmInterval")
        Me.uiRtmInterval.Name = "uiRtmInterval"
        Me.uiRtmInterval.Properties.Appearance.Options.UseFont = True
        Me.uiRtmInterval.Properties.Mask.EditMask = resources.GetString("uiRtmInterval.Properties.Mask.EditMask")
        Me.uiRtmInterval.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiRtmInterval.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiRtmInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiRtmInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRtmInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRtmInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiRtmInterval.Properties.ValidateOnEnterKey = True
        '
        'uiRtmIntervalLabel
        '
        resources.ApplyResources(Me.uiRtmIntervalLabel, "uiRtmIntervalLabel")
        Me.uiRtmIntervalLabel.Name = "uiRtmIntervalLabel"
        '
        'uiAlarmsTab
        '
        Me.uiAlarmsTab.BackColor = System.Drawing.SystemColors.Control
        Me.uiAlarmsTab.Controls.Add(Me.uiAlarmHistoryInterval)
        Me.uiAlarmsTab.Controls.Add(Me.Label6)
        Me.uiAlarmsTab.Controls.Add(Me.Label5)
        Me.uiAlarmsTab.Controls.Add(Me.uiAlarmRefreshInterval)
        resources.ApplyResources(Me.uiAlarmsTab, "uiAlarmsTab")
        Me.uiAlarmsTab.Name = "uiAlarmsTab"
        '
        'uiAlarmHistoryInterval
        '
        resources.ApplyResources(Me.uiAlarmHistoryInterval, "uiAlarmHistoryInterval")
        Me.uiAlarmHistoryInterval.Name = "uiAlarmHistoryInterval"
        Me.uiAlarmHistoryInterval.Properties.Appearance.Options.UseFont = True
        Me.uiAlarmHistoryInterval.Properties.Mask.EditMask = resources.GetString("uiAlarmHistoryInterval.Properties.Mask.EditMask")
        Me.uiAlarmHistoryInterval.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiAlarmHistoryInterval.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiAlarmHistoryInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiAlarmHistoryInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAlarmHistoryInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAlarmHistoryInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiAlarmHistoryInterval.Properties.ValidateOnEnterKey = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'uiAlarmRefreshInterval
        '
        resources.ApplyResources(Me.uiAlarmRefreshInterval, "uiAlarmRefreshInterval")
        Me.uiAlarmRefreshInterval.Name = "uiAlarmRefreshInterval"
        Me.uiAlarmRefreshInterval.Properties.Appearance.Options.UseFont = True
        Me.uiAlarmRefreshInterval.Properties.Mask.EditMask = resources.GetString("uiAlarmRefreshInterval.Properties.Mask.EditMask")
        Me.uiAlarmRefreshInterval.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("uiAlarmRefreshInterval.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.uiAlarmRefreshInterval.Properties.Mask.MaskType = CType(resources.GetObject("uiAlarmRefreshInterval.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAlarmRefreshInterval.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAlarmRefreshInterval.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.uiAlarmRefreshInterval.Properties.ValidateOnEnterKey = True
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Controls.Add(Me.uiCancel)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiOK)
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'PreferencesDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.Controls.Add(Me.uiTabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PreferencesDialog"
        Me.uiTabControl.ResumeLayout(false)
        Me.uiGeneralTab.ResumeLayout(false)
        Me.uiGeneralTab.PerformLayout
        Me.BaslerGroupBox3.ResumeLayout(false)
        Me.FlowLayoutPanel5.ResumeLayout(false)
        Me.FlowLayoutPanel5.PerformLayout
        Me.uiVerificationTab.ResumeLayout(false)
        Me.uiVerificationTab.PerformLayout
        CType(Me.uiCommTimeout.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiCommRetries.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.FlowLayoutPanel1.ResumeLayout(false)
        Me.FlowLayoutPanel1.PerformLayout
        CType(Me.uiDefaultBridgeAddr.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.uiGraphTab.ResumeLayout(false)
        Me.uiGraphTab.PerformLayout
        CType(Me.uiTINTTime.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.BaslerRadioControlContainer1.ResumeLayout(false)
        Me.BaslerRadioControlContainer1.PerformLayout
        Me.uiDirectoriesTab.ResumeLayout(false)
        Me.uiDirectoriesTab.PerformLayout
        Me.FlowLayoutPanel4.ResumeLayout(false)
        Me.FlowLayoutPanel4.PerformLayout
        Me.FlowLayoutPanel2.ResumeLayout(false)
        Me.FlowLayoutPanel2.PerformLayout
        Me.uiRefreshTab.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        CType(Me.uiMeterRefreshInterval.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiRamRefreshInterval.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.uiRTPollGroup.ResumeLayout(false)
        Me.uiRTPollGroup.PerformLayout
        CType(Me.uiAutoTuneInterval.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiSseDataRefresh.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiSseHeaderRefresh.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiRtmInterval.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.uiAlarmsTab.ResumeLayout(false)
        Me.uiAlarmsTab.PerformLayout
        CType(Me.uiAlarmHistoryInterval.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.uiAlarmRefreshInterval.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.FlowLayoutPanel3.ResumeLayout(false)
        Me.FlowLayoutPanel3.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Private WithEvents uiTabControl As TabControl
    Private WithEvents uiRamRefreshEnable As CheckBox
    Private WithEvents uiOK As Button
    Private WithEvents uiCancel As Button
    Private WithEvents BaslerLabel1 As Label
    Private WithEvents uiRefreshTab As TabPage
    Private WithEvents uiGeneralTab As TabPage
    Private WithEvents uiVerificationTab As TabPage
    Private WithEvents uiGraphTab As TabPage
    Private WithEvents uiDirectoriesTab As TabPage
    Private WithEvents BaslerGroupBox3 As GroupBox
    Private WithEvents uiUsrDescInACTSearch As CheckBox
    Private WithEvents uiUsrDescShowOutOnIn As CheckBox
    Private WithEvents uiUsrDescStatus As CheckBox
    Private WithEvents uiReadTablesAfterWrite As CheckBox
    Private WithEvents uiReadMemAfterWrite As CheckBox
    Private WithEvents BaslerLabel3 As Label
    Private WithEvents uiValidateOnConnect As CheckBox
    Private WithEvents uiValidateAll As CustomControls.BaslerRadioControl
    Private WithEvents uiValidateErrorsOnly As CustomControls.BaslerRadioControl
    Private WithEvents uiDefaultBrideAddrLbl As Label
    Private WithEvents uiBrowse As Button
    Private WithEvents uiFileTypeInfo As Label
    Private WithEvents BaslerLabel2 As Label
    Private WithEvents uiFileType As CustomControls.BaslerComboBox
    Private WithEvents uiChangesInGraphSaved As CheckBox
    Private WithEvents BaslerLabel6 As Label
    Private WithEvents uiHideGrid As CheckBox
    Private WithEvents uiHighlightSelChnl As CheckBox
    Private WithEvents uiDisplayDataPoints As CheckBox
    Private WithEvents uiSnapCursorToDataPt As CheckBox
    Private WithEvents uiDisplayChnlNames As CheckBox
    Private WithEvents uiFolderLocation As CustomControls.BaslerTextBox
    Private WithEvents BaslerRadioControlContainer1 As GroupBox
    Private WithEvents uiConnLinesInterp As CustomControls.BaslerRadioControl
    Private WithEvents uiConnLinesStepped As CustomControls.BaslerRadioControl
    Private WithEvents uiConnLinesNone As CustomControls.BaslerRadioControl
    Private WithEvents uiResetActivationNotice As CheckBox
    Private WithEvents uiRamRefreshInterval As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiSaveAlarmsHistory As CheckBox
    Private WithEvents uiTINTTime As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiDefaultBridgeAddr As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiMeterRefreshInterval As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiMeterRefreshEnable As CheckBox
    Private WithEvents uiRtmInterval As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiRtmIntervalLabel As Label
    Private WithEvents Label1 As Label
    Private WithEvents uiRTPollGroup As GroupBox
    Private WithEvents uiAutoTuneInterval As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label2 As Label
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents uiSseDataRefresh As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label4 As Label
    Private WithEvents uiSseHeaderRefresh As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label3 As Label
    Private WithEvents uiAlarmsTab As TabPage
    Private WithEvents Label5 As Label
    Private WithEvents Label6 As Label
    Private WithEvents uiAlarmRefreshInterval As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiAlarmHistoryInterval As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiCommRetries As DevExpress.XtraEditors.TextEdit
    Friend WithEvents uiCommTimeout As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiConnLinesSmooth As CustomControls.BaslerRadioControl
    Private WithEvents FlowLayoutPanel5 As FlowLayoutPanel
End Class
