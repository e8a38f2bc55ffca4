<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonitorControl
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MonitorControl))
        Me.uiMonitorPanel = New System.Windows.Forms.Panel()
        Me.uiCancel1 = New System.Windows.Forms.Button()
        Me.uiSave = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.uiMonitorTitle = New DevExpress.XtraEditors.TextEdit()
        Me.uiMonitorLocations = New System.Windows.Forms.ListBox()
        Me.lblStaticWindowName = New System.Windows.Forms.Label()
        Me.uiAdd = New System.Windows.Forms.Button()
        Me.lblStaticAddressList = New System.Windows.Forms.Label()
        Me.uiEdit = New System.Windows.Forms.Button()
        Me.uiRemove = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblStaticAddName = New System.Windows.Forms.Label()
        Me.uiName = New DevExpress.XtraEditors.TextEdit()
        Me.uiTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.uiRegisterTab = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiRegisterType = New DevExpress.XtraEditors.RadioGroup()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiRegisterAddress = New DevExpress.XtraEditors.TextEdit()
        Me.uiRegisterDisplayTypeSelect = New System.Windows.Forms.Button()
        Me.uiRegisterCount = New DevExpress.XtraEditors.TextEdit()
        Me.lblRegisterCount = New System.Windows.Forms.Label()
        Me.uiRegisterDisplayType = New System.Windows.Forms.TextBox()
        Me.cboRegisterDatatype = New System.Windows.Forms.ComboBox()
        Me.uiRegisterDisplayTypeLabel = New System.Windows.Forms.Label()
        Me.uiRegisterDataTypeLabel = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.uiControllerLbl = New System.Windows.Forms.Label()
        Me.uiControllerNumber = New DevExpress.XtraEditors.RadioGroup()
        Me.uiSwapRegs = New System.Windows.Forms.CheckBox()
        Me.uiPortTab = New DevExpress.XtraTab.XtraTabPage()
        Me.uiAddPortPanel = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStaticAddBlock = New System.Windows.Forms.Label()
        Me.cbAllOutputs = New System.Windows.Forms.CheckBox()
        Me.cboAddBlock = New System.Windows.Forms.ComboBox()
        Me.cbAllInputs = New System.Windows.Forms.CheckBox()
        Me.lblStaticInputoutput = New System.Windows.Forms.Label()
        Me.cboAddInputOutput = New System.Windows.Forms.ComboBox()
        Me.uiMemoryTab = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiMemoryAddress = New DevExpress.XtraEditors.TextEdit()
        Me.uiMemoryDisplayTypeSelect = New System.Windows.Forms.Button()
        Me.uiMemoryDataType = New System.Windows.Forms.TextBox()
        Me.cboMemoryDatatype = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.uiCancel2 = New System.Windows.Forms.Button()
        Me.uiDefinitionPnl = New System.Windows.Forms.TableLayoutPanel()
        Me.components = New System.ComponentModel.Container()
        Me.uiErr = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiMonitorPanel.SuspendLayout()
        CType(Me.uiMonitorTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabControl.SuspendLayout()
        Me.uiRegisterTab.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.uiRegisterType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.uiRegisterAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiRegisterCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiControllerNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPortTab.SuspendLayout()
        Me.uiAddPortPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiMemoryTab.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.uiMemoryAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiDefinitionPnl.SuspendLayout()
        CType(Me.uiErr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiMonitorPanel
        '
        Me.uiMonitorPanel.Controls.Add(Me.uiCancel1)
        Me.uiMonitorPanel.Controls.Add(Me.uiSave)
        Me.uiMonitorPanel.Controls.Add(Me.btnMoveUp)
        Me.uiMonitorPanel.Controls.Add(Me.uiMonitorTitle)
        Me.uiMonitorPanel.Controls.Add(Me.uiMonitorLocations)
        Me.uiMonitorPanel.Controls.Add(Me.lblStaticWindowName)
        Me.uiMonitorPanel.Controls.Add(Me.uiAdd)
        Me.uiMonitorPanel.Controls.Add(Me.lblStaticAddressList)
        Me.uiMonitorPanel.Controls.Add(Me.uiEdit)
        Me.uiMonitorPanel.Controls.Add(Me.uiRemove)
        Me.uiMonitorPanel.Controls.Add(Me.btnMoveDown)
        resources.ApplyResources(Me.uiMonitorPanel, "uiMonitorPanel")
        Me.uiMonitorPanel.Name = "uiMonitorPanel"
        '
        'uiCancel1
        '
        resources.ApplyResources(Me.uiCancel1, "uiCancel1")
        Me.uiCancel1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiCancel1.Name = "uiCancel1"
        '
        'uiSave
        '
        resources.ApplyResources(Me.uiSave, "uiSave")
        Me.uiSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiSave.Name = "uiSave"
        '
        'btnMoveUp
        '
        resources.ApplyResources(Me.btnMoveUp, "btnMoveUp")
        Me.btnMoveUp.Image = Global.Basler.BESTCOMSPro.ScreenLibrary.My.Resources.Resources.up_arrow
        Me.btnMoveUp.Name = "btnMoveUp"
        '
        'uiMonitorTitle
        '
        resources.ApplyResources(Me.uiMonitorTitle, "uiMonitorTitle")
        Me.uiMonitorTitle.Name = "uiMonitorTitle"
        '
        'uiMonitorLocations
        '
        resources.ApplyResources(Me.uiMonitorLocations, "uiMonitorLocations")
        Me.uiMonitorLocations.FormattingEnabled = True
        Me.uiMonitorLocations.Name = "uiMonitorLocations"
        Me.uiMonitorLocations.UseTabStops = False
        '
        'lblStaticWindowName
        '
        resources.ApplyResources(Me.lblStaticWindowName, "lblStaticWindowName")
        Me.lblStaticWindowName.Name = "lblStaticWindowName"
        '
        'uiAdd
        '
        resources.ApplyResources(Me.uiAdd, "uiAdd")
        Me.uiAdd.Name = "uiAdd"
        '
        'lblStaticAddressList
        '
        resources.ApplyResources(Me.lblStaticAddressList, "lblStaticAddressList")
        Me.lblStaticAddressList.Name = "lblStaticAddressList"
        '
        'uiEdit
        '
        resources.ApplyResources(Me.uiEdit, "uiEdit")
        Me.uiEdit.Name = "uiEdit"
        '
        'uiRemove
        '
        resources.ApplyResources(Me.uiRemove, "uiRemove")
        Me.uiRemove.Name = "uiRemove"
        '
        'btnMoveDown
        '
        resources.ApplyResources(Me.btnMoveDown, "btnMoveDown")
        Me.btnMoveDown.Image = Global.Basler.BESTCOMSPro.ScreenLibrary.My.Resources.Resources.down_arrow
        Me.btnMoveDown.Name = "btnMoveDown"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.lblStaticAddName)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiName)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'lblStaticAddName
        '
        resources.ApplyResources(Me.lblStaticAddName, "lblStaticAddName")
        Me.lblStaticAddName.Name = "lblStaticAddName"
        '
        'uiName
        '
        resources.ApplyResources(Me.uiName, "uiName")
        Me.uiName.Name = "uiName"
        Me.uiName.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiName.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiTabControl
        '
        Me.uiTabControl.Appearance.BackColor = CType(resources.GetObject("uiTabControl.Appearance.BackColor"), System.Drawing.Color)
        Me.uiTabControl.Appearance.Options.UseBackColor = True
        Me.uiTabControl.AppearancePage.PageClient.BackColor = CType(resources.GetObject("uiTabControl.AppearancePage.PageClient.BackColor"), System.Drawing.Color)
        Me.uiTabControl.AppearancePage.PageClient.Options.UseBackColor = True
        resources.ApplyResources(Me.uiTabControl, "uiTabControl")
        Me.uiTabControl.Name = "uiTabControl"
        Me.uiTabControl.SelectedTabPage = Me.uiRegisterTab
        Me.uiTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.uiRegisterTab, Me.uiPortTab, Me.uiMemoryTab})
        '
        'uiRegisterTab
        '
        Me.uiRegisterTab.Controls.Add(Me.Panel5)
        Me.uiRegisterTab.Name = "uiRegisterTab"
        resources.ApplyResources(Me.uiRegisterTab, "uiRegisterTab")
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.TableLayoutPanel5)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.uiRegisterType, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.TableLayoutPanel4, 0, 1)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'uiRegisterType
        '
        resources.ApplyResources(Me.uiRegisterType, "uiRegisterType")
        Me.uiRegisterType.Name = "uiRegisterType"
        Me.uiRegisterType.Properties.Appearance.BackColor = CType(resources.GetObject("uiRegisterType.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiRegisterType.Properties.Appearance.Options.UseBackColor = True
        Me.uiRegisterType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiRegisterType.Properties.Items"), resources.GetString("uiRegisterType.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiRegisterType.Properties.Items2"), resources.GetString("uiRegisterType.Properties.Items3"))})
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.uiRegisterAddress, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.uiRegisterDisplayTypeSelect, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.uiRegisterCount, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblRegisterCount, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.uiRegisterDisplayType, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cboRegisterDatatype, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.uiRegisterDisplayTypeLabel, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.uiRegisterDataTypeLabel, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblAddress, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.uiControllerLbl, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.uiControllerNumber, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.uiSwapRegs, 2, 3)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'uiRegisterAddress
        '
        resources.ApplyResources(Me.uiRegisterAddress, "uiRegisterAddress")
        Me.uiRegisterAddress.Name = "uiRegisterAddress"
        Me.uiRegisterAddress.Properties.Mask.EditMask = resources.GetString("uiRegisterAddress.Properties.Mask.EditMask")
        Me.uiRegisterAddress.Properties.Mask.MaskType = CType(resources.GetObject("uiRegisterAddress.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRegisterAddress.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRegisterAddress.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiRegisterDisplayTypeSelect
        '
        resources.ApplyResources(Me.uiRegisterDisplayTypeSelect, "uiRegisterDisplayTypeSelect")
        Me.uiRegisterDisplayTypeSelect.Name = "uiRegisterDisplayTypeSelect"
        '
        'uiRegisterCount
        '
        resources.ApplyResources(Me.uiRegisterCount, "uiRegisterCount")
        Me.uiRegisterCount.Name = "uiRegisterCount"
        Me.uiRegisterCount.Properties.Mask.EditMask = resources.GetString("uiRegisterCount.Properties.Mask.EditMask")
        Me.uiRegisterCount.Properties.Mask.MaskType = CType(resources.GetObject("uiRegisterCount.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiRegisterCount.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiRegisterCount.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'lblRegisterCount
        '
        resources.ApplyResources(Me.lblRegisterCount, "lblRegisterCount")
        Me.lblRegisterCount.Name = "lblRegisterCount"
        '
        'uiRegisterDisplayType
        '
        resources.ApplyResources(Me.uiRegisterDisplayType, "uiRegisterDisplayType")
        Me.uiRegisterDisplayType.Name = "uiRegisterDisplayType"
        Me.uiRegisterDisplayType.ReadOnly = True
        '
        'cboRegisterDatatype
        '
        resources.ApplyResources(Me.cboRegisterDatatype, "cboRegisterDatatype")
        Me.cboRegisterDatatype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegisterDatatype.Name = "cboRegisterDatatype"
        '
        'uiRegisterDisplayTypeLabel
        '
        resources.ApplyResources(Me.uiRegisterDisplayTypeLabel, "uiRegisterDisplayTypeLabel")
        Me.uiRegisterDisplayTypeLabel.Name = "uiRegisterDisplayTypeLabel"
        '
        'uiRegisterDataTypeLabel
        '
        resources.ApplyResources(Me.uiRegisterDataTypeLabel, "uiRegisterDataTypeLabel")
        Me.uiRegisterDataTypeLabel.Name = "uiRegisterDataTypeLabel"
        '
        'lblAddress
        '
        resources.ApplyResources(Me.lblAddress, "lblAddress")
        Me.lblAddress.Name = "lblAddress"
        '
        'uiControllerLbl
        '
        resources.ApplyResources(Me.uiControllerLbl, "uiControllerLbl")
        Me.uiControllerLbl.Name = "uiControllerLbl"
        '
        'uiControllerNumber
        '
        resources.ApplyResources(Me.uiControllerNumber, "uiControllerNumber")
        Me.uiControllerNumber.Name = "uiControllerNumber"
        Me.uiControllerNumber.Properties.Appearance.BackColor = CType(resources.GetObject("uiControllerNumber.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiControllerNumber.Properties.Appearance.Options.UseBackColor = True
        Me.uiControllerNumber.Properties.Columns = 2
        Me.uiControllerNumber.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiControllerNumber.Properties.Items"), resources.GetString("uiControllerNumber.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiControllerNumber.Properties.Items2"), resources.GetString("uiControllerNumber.Properties.Items3"))})
        '
        'uiSwapRegs
        '
        resources.ApplyResources(Me.uiSwapRegs, "uiSwapRegs")
        Me.uiSwapRegs.Name = "uiSwapRegs"
        Me.ToolTip1.SetToolTip(Me.uiSwapRegs, resources.GetString("uiSwapRegs.ToolTip"))
        Me.uiSwapRegs.UseVisualStyleBackColor = True
        '
        'uiPortTab
        '
        Me.uiPortTab.Appearance.PageClient.BackColor = CType(resources.GetObject("uiPortTab.Appearance.PageClient.BackColor"), System.Drawing.Color)
        Me.uiPortTab.Appearance.PageClient.Options.UseBackColor = True
        Me.uiPortTab.Controls.Add(Me.uiAddPortPanel)
        Me.uiPortTab.Name = "uiPortTab"
        resources.ApplyResources(Me.uiPortTab, "uiPortTab")
        '
        'uiAddPortPanel
        '
        resources.ApplyResources(Me.uiAddPortPanel, "uiAddPortPanel")
        Me.uiAddPortPanel.BackColor = System.Drawing.SystemColors.Control
        Me.uiAddPortPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.uiAddPortPanel.Name = "uiAddPortPanel"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.lblStaticAddBlock, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbAllOutputs, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cboAddBlock, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbAllInputs, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStaticInputoutput, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cboAddInputOutput, 1, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblStaticAddBlock
        '
        resources.ApplyResources(Me.lblStaticAddBlock, "lblStaticAddBlock")
        Me.lblStaticAddBlock.Name = "lblStaticAddBlock"
        '
        'cbAllOutputs
        '
        resources.ApplyResources(Me.cbAllOutputs, "cbAllOutputs")
        Me.cbAllOutputs.Name = "cbAllOutputs"
        Me.cbAllOutputs.UseVisualStyleBackColor = True
        '
        'cboAddBlock
        '
        Me.cboAddBlock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAddBlock, "cboAddBlock")
        Me.cboAddBlock.Name = "cboAddBlock"
        Me.cboAddBlock.Sorted = True
        '
        'cbAllInputs
        '
        resources.ApplyResources(Me.cbAllInputs, "cbAllInputs")
        Me.cbAllInputs.Name = "cbAllInputs"
        Me.cbAllInputs.UseVisualStyleBackColor = True
        '
        'lblStaticInputoutput
        '
        resources.ApplyResources(Me.lblStaticInputoutput, "lblStaticInputoutput")
        Me.lblStaticInputoutput.Name = "lblStaticInputoutput"
        '
        'cboAddInputOutput
        '
        Me.cboAddInputOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAddInputOutput, "cboAddInputOutput")
        Me.cboAddInputOutput.Name = "cboAddInputOutput"
        '
        'uiMemoryTab
        '
        Me.uiMemoryTab.Controls.Add(Me.Panel3)
        Me.uiMemoryTab.Name = "uiMemoryTab"
        resources.ApplyResources(Me.uiMemoryTab, "uiMemoryTab")
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.TableLayoutPanel3)
        Me.Panel3.Name = "Panel3"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.uiMemoryAddress, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.uiMemoryDisplayTypeSelect, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.uiMemoryDataType, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.cboMemoryDatatype, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'uiMemoryAddress
        '
        resources.ApplyResources(Me.uiMemoryAddress, "uiMemoryAddress")
        Me.uiMemoryAddress.Name = "uiMemoryAddress"
        Me.uiMemoryAddress.Properties.Mask.EditMask = resources.GetString("uiMemoryAddress.Properties.Mask.EditMask")
        Me.uiMemoryAddress.Properties.Mask.MaskType = CType(resources.GetObject("uiMemoryAddress.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiMemoryAddress.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiMemoryAddress.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiMemoryDisplayTypeSelect
        '
        resources.ApplyResources(Me.uiMemoryDisplayTypeSelect, "uiMemoryDisplayTypeSelect")
        Me.uiMemoryDisplayTypeSelect.Name = "uiMemoryDisplayTypeSelect"
        '
        'uiMemoryDataType
        '
        resources.ApplyResources(Me.uiMemoryDataType, "uiMemoryDataType")
        Me.uiMemoryDataType.Name = "uiMemoryDataType"
        Me.uiMemoryDataType.ReadOnly = True
        '
        'cboMemoryDatatype
        '
        resources.ApplyResources(Me.cboMemoryDatatype, "cboMemoryDatatype")
        Me.cboMemoryDatatype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMemoryDatatype.Name = "cboMemoryDatatype"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiApply, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiCancel2, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        '
        'uiCancel2
        '
        resources.ApplyResources(Me.uiCancel2, "uiCancel2")
        Me.uiCancel2.Name = "uiCancel2"
        '
        'uiDefinitionPnl
        '
        resources.ApplyResources(Me.uiDefinitionPnl, "uiDefinitionPnl")
        Me.uiDefinitionPnl.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.uiDefinitionPnl.Controls.Add(Me.uiTabControl, 0, 1)
        Me.uiDefinitionPnl.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.uiDefinitionPnl.Name = "uiDefinitionPnl"
        '
        'uiErr
        '
        Me.uiErr.ContainerControl = Me
        '
        'MonitorControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiDefinitionPnl)
        Me.Controls.Add(Me.uiMonitorPanel)
        Me.Name = "MonitorControl"
        Me.uiMonitorPanel.ResumeLayout(False)
        Me.uiMonitorPanel.PerformLayout()
        CType(Me.uiMonitorTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.uiName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabControl.ResumeLayout(False)
        Me.uiRegisterTab.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.uiRegisterType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.uiRegisterAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiRegisterCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiControllerNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPortTab.ResumeLayout(False)
        Me.uiPortTab.PerformLayout()
        Me.uiAddPortPanel.ResumeLayout(False)
        Me.uiAddPortPanel.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiMemoryTab.ResumeLayout(False)
        Me.uiMemoryTab.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.uiMemoryAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.uiDefinitionPnl.ResumeLayout(False)
        Me.uiDefinitionPnl.PerformLayout()
        CType(Me.uiErr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiMonitorPanel As System.Windows.Forms.Panel
    Private WithEvents uiCancel1 As System.Windows.Forms.Button
    Private WithEvents uiSave As System.Windows.Forms.Button
    Private WithEvents btnMoveUp As System.Windows.Forms.Button
    Private WithEvents uiMonitorTitle As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiMonitorLocations As System.Windows.Forms.ListBox
    Private WithEvents lblStaticWindowName As System.Windows.Forms.Label
    Private WithEvents uiAdd As System.Windows.Forms.Button
    Private WithEvents lblStaticAddressList As System.Windows.Forms.Label
    Private WithEvents uiEdit As System.Windows.Forms.Button
    Private WithEvents uiRemove As System.Windows.Forms.Button
    Private WithEvents btnMoveDown As System.Windows.Forms.Button
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiApply As System.Windows.Forms.Button
    Private WithEvents uiCancel2 As System.Windows.Forms.Button
    Private WithEvents uiTabControl As DevExpress.XtraTab.XtraTabControl
    Private WithEvents uiPortTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiAddPortPanel As System.Windows.Forms.Panel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblStaticAddBlock As System.Windows.Forms.Label
    Private WithEvents cbAllOutputs As System.Windows.Forms.CheckBox
    Private WithEvents cboAddBlock As System.Windows.Forms.ComboBox
    Private WithEvents cbAllInputs As System.Windows.Forms.CheckBox
    Private WithEvents lblStaticInputoutput As System.Windows.Forms.Label
    Private WithEvents cboAddInputOutput As System.Windows.Forms.ComboBox
    Private WithEvents uiMemoryTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiMemoryAddress As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiMemoryDataType As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cboMemoryDatatype As System.Windows.Forms.ComboBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents uiRegisterTab As DevExpress.XtraTab.XtraTabPage
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiRegisterType As DevExpress.XtraEditors.RadioGroup
    Private WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiRegisterAddress As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiRegisterDisplayTypeSelect As System.Windows.Forms.Button
    Private WithEvents uiRegisterCount As DevExpress.XtraEditors.TextEdit
    Private WithEvents lblRegisterCount As System.Windows.Forms.Label
    Private WithEvents uiRegisterDisplayType As System.Windows.Forms.TextBox
    Private WithEvents cboRegisterDatatype As System.Windows.Forms.ComboBox
    Private WithEvents uiRegisterDisplayTypeLabel As System.Windows.Forms.Label
    Private WithEvents uiRegisterDataTypeLabel As System.Windows.Forms.Label
    Private WithEvents lblAddress As System.Windows.Forms.Label
    Private WithEvents Panel5 As System.Windows.Forms.Panel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents lblStaticAddName As System.Windows.Forms.Label
    Private WithEvents uiName As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiDefinitionPnl As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiControllerLbl As System.Windows.Forms.Label
    Private WithEvents uiControllerNumber As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiErr As System.Windows.Forms.ErrorProvider
    Private WithEvents uiSwapRegs As System.Windows.Forms.CheckBox
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents uiMemoryDisplayTypeSelect As System.Windows.Forms.Button
End Class
