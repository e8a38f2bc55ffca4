' Hosts a settings screen with a main grid of blocks, a detail grid of input/output columns, and
' checkbox panels that choose which grid columns are shown. Initialize builds one checkbox per
' MainColumns and IOColumns value, using each value's AppCfgColumnAttribute to decide whether to
' create it. BindData later uses the same attributes to set column visibility, read-only state and
' width. ApplyUserSettings copies saved user settings into the controls. Both depend on _app and
' _controller, which Initialize sets, and BindData ends the _initializing phase that Initialize
' starts. The read-only properties report filter, display and RAM refresh choices straight from
' the controls.
Imports Basler.ConfigSettings

Partial Public Class AppConfigView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView
    Implements Basler.BESTCOMSPro.MainLibrary.IPrintable

    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
#Region "IPrintable Properties, Methods and Events"


#End Region ' IPrintable Properties, Methods and Events

    ''' <summary>
    ''' Set by Initialize, and True only when the app's security level is above 1.
    ''' </summary>
    Public Property IsEditable As Boolean

    ''' <summary>
    ''' Returns the Tag text of each checked entry in uiUserDefsList, in control order. The typed
    ''' loop variable needs every child to be a CheckEdit with a non-null Tag. If nothing is
    ''' checked, the result is an empty list.
    ''' </summary>
    Public ReadOnly Property FilterList As IEnumerable(Of String)
        Get
            Dim filters As New List(Of String)
            For Each entry As DevExpress.XtraEditors.CheckEdit In uiUserDefsList.Controls
                If (entry.Checked) Then filters.Add(entry.Tag.ToString())
            Next
            Return filters
        End Get
    End Property
    ''' <summary>
    ''' The selected index is cast straight to the enum, so the list's item order must match the
    ''' enum's numeric values; with no selection the value is -1.
    ''' </summary>
    Public ReadOnly Property FilterMode As AppViewFilterMode
        Get
            Return CType(uiFilterSelection.SelectedIndex, AppViewFilterMode)
        End Get
    End Property
    ''' <summary>
    ''' Same index-to-enum cast as FilterMode, so the rgInput item order must follow
    ''' ReferenceColumnMode's numeric values.
    ''' </summary>
    Private ReadOnly Property ReferenceColumn As ReferenceColumnMode
        Get
            Return CType(rgInput.SelectedIndex, ReferenceColumnMode)
        End Get
    End Property
    Private ReadOnly Property RamRefreshMode As RamRefreshModes
        Get
            Return GetRamRefreshMode()
        End Get
    End Property
    Public Property ShowEngineeringUnits As Boolean
        Get
            Return chkDisplayEngineeringUnits.Checked
        End Get
        Set(value As Boolean)
            chkDisplayEngineeringUnits.Checked = value
        End Set
    End Property
    Public ReadOnly Property ShowOutputs As Boolean
        Get
            Return chkOutputs.Checked
        End Get
    End Property
    Public Property ShowFullOutputName As Boolean
        Get
            Return chkFullInputOutputNames.Checked
        End Get
        Set(value As Boolean)
            chkFullInputOutputNames.Checked = value
        End Set
    End Property
    ''' <summary>
    ''' The text box holds seconds; they are converted to milliseconds and the fraction is dropped.
    ''' For example, "2.5" gives 2500 ms and "1.0004" gives 1000.4, truncated to 1000 ms. Text that
    ''' is not a number makes Convert.ToSingle throw.
    ''' </summary>
    Friend ReadOnly Property SelectedRamRefreshInterval As TimeSpan
        Get
            Return TimeSpan.FromMilliseconds(Math.Truncate(Convert.ToSingle(uiRamRefreshSelRate.Text) * 1000.0F))
        End Get
    End Property

    ''' <summary>
    ''' Builds the dynamic parts of the view in one pass, wrapped in Suspend/ResumeLayout.
    ''' _initializing stays True until BindData finishes.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        Using Log.VerboseCall()
            _initializing = True

            _app = controller.App
            _controller = TryCast(controller, AppConfigController)

            ' The app must implement both IFindInWindowApp and IDeviceApp; otherwise this throws
            ' before any controls are built.
            If (Not TypeOf controller.App Is MainLibrary.IFindInWindowApp) Then
                Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
            End If
            _findApp = TryCast(_app, MainLibrary.IFindInWindowApp)

            If (Not TypeOf _app Is MainLibrary.IDeviceApp) Then
                Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
            End If
            _deviceApp = CType(_app, MainLibrary.IDeviceApp)
            IsEditable = controller.App.SecurityLevel > 1

            ' Read-only cells that use _emptyRepositoryItem get the non-editable background
            ' colour.
            _emptyRepositoryItem.Appearance.BackColor = NON_EDITABLE_COLOR

            SuspendLayout()

            'Dynamically load main grid checkboxes
            loMainColumns.SuspendLayout()
            ' Creates one checkbox per MainColumns value, named "chk" plus the enum name.
            ' ApplyUserSettings and IsDetailColumnVisible strip that three-character prefix with
            ' Substring(3), and BindData looks the boxes up by the same name. Every created box
            ' starts checked.
            For Each mainColumn As AppConfigController.MainColumns In System.Enum.GetValues(GetType(AppConfigController.MainColumns))
                Dim mainCheckBox As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox
                Dim createCheckbox As Boolean = True

                'Determine if box needs to be visible
                Dim attrib = DirectCast(System.Attribute.GetCustomAttribute(GetType(AppConfigController.MainColumns).GetField(mainColumn.ToString()), GetType(AppCfgColumnAttribute)), AppCfgColumnAttribute)
                If (Not attrib Is Nothing) Then
                    createCheckbox = Not (attrib.AlwaysHideColumn)
                    ' HideWhenFileConnection applies only when the app works on a configuration
                    ' file alone; AlwaysHideColumn suppresses the box in every case.
                    If (attrib.HideWhenFileConnection And (_app.ConfigFileOnly)) Then createCheckbox = False
                End If

                'Dynamically add check box to selection area
                If (createCheckbox) Then
                    ' Grid headers may contain line feeds; these become spaces so each label stays
                    ' on one line.
                    Dim headerText As String = Replace(AppConfigController.GetMainColumnHeaderText(mainColumn), vbLf, " ")
                    ' main checkboxes
                    mainCheckBox = New CustomControls.BaslerCheckBox() With {.Checked = True, .Name = String.Format("chk{0}", mainColumn.ToString())}
                    mainCheckBox.Text = headerText
                    mainCheckBox.AutoSize = True
                    mainCheckBox.Margin = New Padding(1)
                    mainCheckBox.AutoEllipsis = True
                    mainCheckBox.Tag = mainColumn.ToString()
                    mainCheckBox.EnableCheckedChangedEvent = True
                    AddHandler mainCheckBox.CheckedChanged, AddressOf mainCheckboxes_CheckedChanged
                    ' Adding the boxes between SuspendLayout and ResumeLayout gives one layout
                    ' pass instead of one per box.
                    loMainColumns.Controls.Add(mainCheckBox)
                End If
            Next
            loMainColumns.ResumeLayout()
            loMainColumns.Refresh()

            'Dynamically load port grid checkboxes
            loIOColumns.SuspendLayout()
            ' Same attribute-driven construction as the main panel, for the detail grid's
            ' IOColumns; changes go to ioCheckboxes_CheckedChanged.
            For Each portColumn As AppConfigController.IOColumns In System.Enum.GetValues(GetType(AppConfigController.IOColumns))
                Dim portCheckBox As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox
                Dim createCheckbox As Boolean = True

                'Determine if box needs to be visible
                Dim attrib = DirectCast(System.Attribute.GetCustomAttribute(GetType(AppConfigController.IOColumns).GetField(portColumn.ToString()), GetType(AppCfgColumnAttribute)), AppCfgColumnAttribute)
                If (Not attrib Is Nothing) Then
                    createCheckbox = Not (attrib.AlwaysHideColumn)
                    If (attrib.HideWhenFileConnection And (_app.ConfigFileOnly)) Then createCheckbox = False
                End If

                'Dynamically add check box to selection area
                If (createCheckbox) Then
                    Dim headerText As String = Replace(AppConfigController.GetDetailColumnHeaderText(portColumn), vbLf, " ")
                    portCheckBox = New CustomControls.BaslerCheckBox() With {.Checked = True, .Name = String.Format("chk{0}", portColumn.ToString())}
                    portCheckBox.Text = headerText
                    portCheckBox.AutoSize = True
                    portCheckBox.Margin = New Padding(1)
                    portCheckBox.AutoEllipsis = True
                    portCheckBox.Tag = portColumn.ToString()
                    portCheckBox.EnableCheckedChangedEvent = True
                    AddHandler portCheckBox.CheckedChanged, AddressOf ioCheckboxes_CheckedChanged
                    loIOColumns.Controls.Add(portCheckBox)
                End If
            Next
            loIOColumns.ResumeLayout()
            loIOColumns.Refresh()

            'Restore the ReferenceColumn
            _controller.ReferenceColumn = CType([Enum].Parse(GetType(AppConfigController.IOColumns), UserSettings.Get.AppConfigView.ReferenceColumn), AppConfigController.IOColumns)
            SelectReferenceColumn()

            'Set the i/o display settings 
            chkUsrDescShowOutOnIn.Checked = UserSettings.Get.AppConfigView.ShowOutputUserDescr

            ' With a file-only connection there is no device RAM to read, compare or write, so
            ' every RAM and difference command is disabled.
            If _app.ConfigFileOnly Then
                'File connection overrides
                cmDiagramFlash.Enabled = False
                cmDiagramRAM.Enabled = False
                cmExecutionFlash.Enabled = False
                cmExecutionRAM.Enabled = False

                uiViewClearSelectedRAM.Enabled = False
                uiViewRefreshRAMValues.Enabled = False
                uiViewRefreshSelectedRAM.Enabled = False

                mnuCopyDescriptionToRAM.Enabled = False
                mnuCopyToRAM.Enabled = False
                mnuRAMAssignment.Enabled = False

                uiEditFindDifferences.Enabled = False
                uiEditFindNextDifference.Enabled = False
            End If

            'Setup filter list
            'Set data source to a 2 column table
            _userDefsDataTable.Columns.Add("Value")
            _userDefsDataTable.Columns.Add("Description")
            uiUserDefsRepository.DataSource = _userDefsDataTable
            uiUserDefsRepository.DisplayMember = "Description"
            uiUserDefsRepository.ValueMember = "Value"

            'Load all the filters into the lists
            LoadFilters()

            'Load the Repository Item controls edit repository items list 
            uiData.RepositoryItems.Add(uiUserDefsRepository)

            'Setup filters
            uiFilterSelection.SelectedIndex = 0

            'Setup datagridview auto height helper
            uiDataGridViewHelper = New Utilities.DevExpressHelpers.AutoHeightHelper(uiDataGridView)
            uiDataGridViewHelper.EnableColumnPanelAutoHeight()

            'Disable block filter for legacy device
            uiBlockGroupFilters.Enabled = Not _app.ProductInfo.IsLegacyDevice()

            ResumeLayout()

            ' The base initialization runs last, after the layout has resumed and all dynamic
            ' controls exist.
            MyBase.Initialize(controller, DockManager1)
        End Using
    End Sub
    ''' <summary>
    ''' Restores the saved display choices into the controls. A checkbox with no saved entry keeps
    ''' its current state, which after Initialize is checked.
    ''' </summary>
    Public Sub ApplyUserSettings()
        Using Log.VerboseCall()
            'apply the user settings
            chkDisplayEngineeringUnits.Checked = UserSettings.Get.AppConfigView.ShowEngrUnits
            chkFullInputOutputNames.Checked = UserSettings.Get.AppConfigView.ShowFullNames
            chkOutputs.Checked = UserSettings.Get.AppConfigView.ShowOutputs
            chkPrintAllRows.Checked = UserSettings.Get.AppConfigView.PrinterExpandAllRows
            chkUsrDescShowOutOnIn.Checked = UserSettings.Get.AppConfigView.ShowOutputUserDescr

            ' RAM refresh settings are restored only while connected. The rate is saved in
            ' milliseconds and shown as whole seconds, so 5000 ms shows "5",
            ' SelectedRamRefreshInterval reads that back as 5000 ms, and fractional seconds are
            ' rounded away.
            If (_app.IsConnected()) Then
                'Setup Ram refresh settings
                uichkFullRefresh.Checked = UserSettings.Get.AppConfigView.FullRamRefreshEnabled
                uichkSelectedRefresh.Checked = UserSettings.Get.AppConfigView.SelectedRamRefreshEnabled
                uiRamRefreshSelRate.Text = TimeSpan.FromMilliseconds(UserSettings.Get.AppConfigView.SelectedRefreshRate).TotalSeconds.ToString("N0")
            End If

            uiTabOrientation.Checked = UserSettings.Get.AppConfigView.ShowSingleTabRow

            'apply the user cc settings
            For Each chk In loMainColumns.Controls
                Dim checkBox As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox = CType(chk, Basler.BESTCOMSPro.CustomControls.BaslerCheckBox)
                If (Not checkBox Is Nothing) Then
                    ' Dropping the "chk" prefix leaves the enum member name, which is the key in
                    ' the saved dictionary.
                    Dim mainColumn As String = checkBox.Name.Substring(3)
                    If UserSettings.Get.AppConfigView.MainColumnsDisplayed.ContainsKey(mainColumn) Then
                        checkBox.Checked = UserSettings.Get.AppConfigView.MainColumnsDisplayed(mainColumn)
                    End If
                End If
            Next
            For Each chk In loIOColumns.Controls
                Dim checkBox As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox = CType(chk, Basler.BESTCOMSPro.CustomControls.BaslerCheckBox)
                If (Not checkBox Is Nothing) Then
                    Dim portColumn As String = checkBox.Name.Substring(3)
                    If UserSettings.Get.AppConfigView.PortColumnsDisplayed.ContainsKey(portColumn) Then
                        checkBox.Checked = UserSettings.Get.AppConfigView.PortColumnsDisplayed(portColumn)
                    End If
                End If
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Binds the table to the grid, then applies attribute rules, file-only overrides, the
    ''' user-defined editor and the detail view, in that order. It clears _initializing at the end.
    ''' </summary>
    Public Sub BindData(ByVal table As DataTable)
        Using Log.VerboseCall()
            'Bind the data to the grid
            uiData.DataSource = table

            'Show all columns that are not set to be hidden
            'Setting the column visiblity is greatly slowing the load down
            'so we only set the ones that are not always visible
            For Each mainColumn As AppConfigController.MainColumns In System.Enum.GetValues(GetType(AppConfigController.MainColumns))
                Dim attrib = DirectCast(System.Attribute.GetCustomAttribute(GetType(AppConfigController.MainColumns).GetField(mainColumn.ToString()), GetType(AppCfgColumnAttribute)), AppCfgColumnAttribute)
                If (Not attrib Is Nothing) Then
                    ' Visibility is set by column name, but the edit options and width use
                    ' CInt(mainColumn) as a column index. The grid's column order must therefore
                    ' match the enum's numeric order.
                    uiDataGridView.Columns(mainColumn.ToString()).Visible = Not (attrib.AlwaysHideColumn)

                    If (Not attrib.AlwaysHideColumn) Then
                        uiDataGridView.Columns(CInt(mainColumn)).OptionsColumn.AllowEdit = Not attrib.IsReadOnly
                        uiDataGridView.Columns(CInt(mainColumn)).OptionsColumn.ReadOnly = attrib.IsReadOnly
                    End If
                End If

                ' Any main column wider than MASTER_MAX_COLUMN_WIDTH is narrowed to that limit;
                ' narrower columns keep their width.
                If (uiDataGridView.Columns(CInt(mainColumn)).Width > MASTER_MAX_COLUMN_WIDTH) Then
                    uiDataGridView.Columns(CInt(mainColumn)).Width = MASTER_MAX_COLUMN_WIDTH
                End If
            Next

            ' In file-only mode, each column flagged HideWhenFileConnection is hidden and its
            ' checkbox is unchecked and disabled. The change event is switched off first, so
            ' unchecking does not reach the change handler. If Initialize never created the box,
            ' the keyed lookup returns Nothing and the box is skipped.
            If (_controller.IsFileOnly) Then
                For Each mainColumn As AppConfigController.MainColumns In System.Enum.GetValues(GetType(AppConfigController.MainColumns))
                    Dim attrib = DirectCast(System.Attribute.GetCustomAttribute(GetType(AppConfigController.MainColumns).GetField(mainColumn.ToString()), GetType(AppCfgColumnAttribute)), AppCfgColumnAttribute)
                    If (Not attrib Is Nothing AndAlso Not attrib.AlwaysHideColumn AndAlso attrib.HideWhenFileConnection) Then
                        uiDataGridView.Columns(mainColumn.ToString()).Visible = False

                        Dim chk As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox = CType(loMainColumns.Controls(String.Format("chk{0}", mainColumn.ToString())), Basler.BESTCOMSPro.CustomControls.BaslerCheckBox)
                        If Not chk Is Nothing Then
                            chk.EnableCheckedChangedEvent = False
                            chk.Checked = False
                            chk.Enabled = False
                        End If
                    End If
                Next

                ' This loop changes only the IO checkboxes; the detail grid does not exist until
                ' CreateDetailView runs below.
                For Each portColumn As AppConfigController.IOColumns In System.Enum.GetValues(GetType(AppConfigController.IOColumns))
                    Dim attrib = DirectCast(System.Attribute.GetCustomAttribute(GetType(AppConfigController.IOColumns).GetField(portColumn.ToString()), GetType(AppCfgColumnAttribute)), AppCfgColumnAttribute)
                    If (Not attrib Is Nothing AndAlso Not attrib.AlwaysHideColumn AndAlso attrib.HideWhenFileConnection) Then
                        Dim chk As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox = CType(loIOColumns.Controls(String.Format("chk{0}", portColumn.ToString())), Basler.BESTCOMSPro.CustomControls.BaslerCheckBox)
                        If Not chk Is Nothing Then
                            chk.EnableCheckedChangedEvent = False
                            chk.Checked = False
                            chk.Enabled = False
                        End If
                    End If
                Next
            End If

            'Set the User Defined column to an editable ComboBox
            uiDataGridView.Columns(2).ColumnEdit = uiUserDefsRepository
            uiDataGridView.Columns(2).ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways

            'Hide the Select Deselect All option in the User Defined dropdown
            uiUserDefsRepository.SelectAllItemVisible = False

            'create the child view
            CreateDetailView()

            'Set visiblity
            UpdateColumnVisibility(uiDataGridView, GridTypes.Main, "", False)
            UpdateColumnVisibility(uiDetailGridView, GridTypes.Child, "", False)

            UpdateConfigFileNames()

            ' Ends the initializing phase that Initialize began.
            _initializing = False
        End Using
    End Sub
    ''' <summary>
    ''' Reads Block_Name from each data row in the grid's current display order, so sorting or
    ''' filtering changes the result. With no rows, max is -1, the loop does not run, and an empty
    ''' list is returned.
    ''' </summary>
    Friend Function GetOrderedBlockList() As IEnumerable(Of String)
        Dim values As New List(Of String)
        Dim max = uiDataGridView.DataRowCount - 1
        For i As Integer = 0 To max
            values.Add(uiDataGridView.GetRowCellValue(i, AppConfigController.MainColumns.Block_Name.ToString()).ToString())
        Next
        Return values
    End Function

    ''' <summary>
    ''' Reports the checked state of the matching IO checkbox. It returns True when no box matches,
    ''' as for a column whose box was never created.
    ''' </summary>
    Friend Function IsDetailColumnVisible(fieldName As AppConfigController.IOColumns) As Boolean
        Dim result As Boolean = True

        For Each chk In loIOColumns.Controls
            Dim checkBox As Basler.BESTCOMSPro.CustomControls.BaslerCheckBox = CType(chk, Basler.BESTCOMSPro.CustomControls.BaslerCheckBox)
            If (Not checkBox Is Nothing) Then
                Dim portColumn As String = checkBox.Name.Substring(3)
                If (portColumn = fieldName.ToString()) Then
                    result = checkBox.Checked
                    Exit For
                End If
            End If
        Next

        Return result
    End Function

    Friend Sub SetToolboxEnable(enable As Boolean)
        ' Enables or disables the whole toolbox dock, including every control inside it.
        uiToolboxDock.Enabled = enable
    End Sub
End Class
