' Drives a settings screen for one logic block, showing its inputs, parameters and outputs in
' grids, plus its description and execution settings, on tabs for the RAM, FLASH and FILE
' configurations. InitializeController looks up the block. The PerformAction helpers then run each
' setup step over the configurations in use, building a DataTable per grid from the block's port
' lists and setting which columns can be edited. Edits flow back to the block through cell, focus
' and button handlers, and base-class events for screen updates, security and device state rebuild
' the tabs. While a device is online, a three-second UI timer copies live port values into the RAM
' grids, and the _initializing flag makes that timer and the screen-update handler skip work while
' setup or a refresh is running.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraGrid
Imports System.Threading
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.Jobs

Partial Public Class BlockSettingsController
  Inherits BaseDataController


#Region "Member Variables"

  ''' <summary>
  ''' The application as an IDeviceApp, kept after the type check in InitializeController.
  ''' </summary>
  Private _plugin As IDeviceApp
  Private _view As BlockSettingsView
  ''' <summary>
  ''' True from construction until the end of InitializeController, and again while ScreenUpdated or
  ''' a timer tick is refreshing. ProcessTimerTick and the ScreenUpdated handler skip their work
  ''' while it is set, and RemoveSummaryHandlers does nothing while it is set.
  ''' </summary>
  Private _initializing As Boolean = True
  ''' <summary>
  ''' Set when the application has no connection. The PerformAction helpers then visit only the FILE
  ''' configuration, and the RAM and FLASH tabs are removed.
  ''' </summary>
  Private _isFileOnly As Boolean = False
  ''' <summary>
  ''' True when the security level is below 2. It locks the assignment and description cells and
  ''' disables the description boxes, and it is recomputed in the SecurityLevelChanged handler.
  ''' </summary>
  Private _isReadOnly As Boolean = False
  ''' <summary>
  ''' The block shown on this screen, found in the application's block list by the view text.
  ''' </summary>
  Private _ccblock As ccTool.App.Block
  ''' <summary>
  ''' Each help flag makes ShowHelp load its document only on the first visit to its tab.
  ''' </summary>
  Private _summaryHelpLoaded As Boolean
  Private _blockHelpLoaded As Boolean
  Private _pdfHelpLoaded As Boolean

#End Region

#Region "Public Properties"

  Public ReadOnly Property Block() As ccTool.App.Block
    Get
      Return Me._ccblock
    End Get
  End Property

#End Region

#Region "Inner Class and Enums"

  ''' <summary>
  ''' Selects which help document ShowHelp loads: Summary sends the browser to the block's HTML
  ''' file, and Drawing loads its PDF.
  ''' </summary>
  Private Enum BlockHelpType
    Summary
    Drawing
  End Enum

  ''' <summary>
  ''' Ordinal of each column in the tables built by GetTableTemplate. Code indexes DataRow and grid
  ''' columns by CInt of these values, so the order must match the order the columns are added there
  ''' (PortNumber 0 through PortType 6).
  ''' </summary>
  Public Enum BSColumn
    PortNumber
    PortName
    DataType
    Assignment
    Value
    UserDescription
    PortType
  End Enum

  ''' <summary>
  ''' Pairs a configuration with a port kind to identify one grid. Because it is a structure, each
  ''' delegate call and each control Tag receives its own copy.
  ''' </summary>
  Private Structure BlockConfigIO
    Friend ConfigType As ConfigType
    Friend BlockIOType As PortType
  End Structure

  ''' <summary>
  ''' Callbacks run by PerformAction_BlockConfigIO (once per grid) and PerformAction_BlockConfig
  ''' (once per configuration tab).
  ''' </summary>
  Private Delegate Sub PerformAction_ConfigBlockIODelegate(cfgio As BlockConfigIO)
  Private Delegate Sub PerformAction_BlockConfigDelegate(cfg As ConfigType)

#End Region


#Region "Initialization"

  ''' <summary>
  ''' Builds the screen for the block named by viewText and throws if the application is not an
  ''' IDeviceApp. The repository item is set up before SetGridSettings attaches it to the Assignment
  ''' columns. Tables are bound before column options are set, because SetGridSettings indexes the
  ''' grid columns created from the bound table. Handlers are attached after the data is loaded.
  ''' </summary>
  Protected Overrides Sub InitializeController(app As Basler.BESTCOMSPro.MainLibrary.IApplication, viewname As String, viewnamesuffix As String, viewText As String)
    MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

    ' Read once here; connecting later does not change which configurations the helpers visit.
    Me._isFileOnly = Not app.IsConnected

    If Not TypeOf app Is IDeviceApp Then
      Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
    End If
    Me._plugin = TryCast(app, IDeviceApp)
    Me._view = TryCast(MyBase.View, BlockSettingsView)
    ' Security levels 0 and 1 make the screen read-only; level 2 and above allow editing.
    Me._isReadOnly = (app.SecurityLevel < 2)

    ' If FindBlock returns Nothing, _ccblock stays Nothing, which ShowHelp checks for.
    Me._ccblock = DirectCast(app.BlockList.FindBlock(viewText), Basler.BESTCOMSPro.ccTool.App.Block)

    Me.InitializeRepositoryItem()

    'do initialization in this order, with main form containing the collection of block controls first 
    'then the block controls themselves with their grid container with their grid control, view etc.
    AddHandler Me._view.tbMain.SelectedIndexChanged, AddressOf TabSelectedIndexChanged

    ' Each of these calls runs nine times online (three configurations by three port kinds) and
    ' three times when file-only.
    Me.PerformAction_BlockConfigIO(AddressOf Me.SetControlTags)
    Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridData)
    Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridSettings)
    Me.PerformAction_BlockConfigIO(AddressOf Me.AddGridHandlers)

    ' These run once per configuration tab in use.
    Me.PerformAction_BlockConfig(AddressOf Me.InitializeExecutionControl)
    Me.PerformAction_BlockConfig(AddressOf Me.UpdateSummaryData)
    Me.PerformAction_BlockConfig(AddressOf Me.AddSummaryHandlers)

    If Me.IsScreenReadOnly() Then
      Me.PerformAction_BlockConfig(AddressOf Me.DisableSummaryControls)
    End If

    ' Without a device the RAM and FLASH tabs have no data. Removing them shifts the later tabs,
    ' which TabSelectedIndexChanged handles by counting from the end.
    If Me.IsFileOnly Then
      'remove the unused tabs
      Me._view.tbMain.TabPages.Remove(Me._view.uiTbPgRam)
      Me._view.tbMain.TabPages.Remove(Me._view.uiTbPgFlash)
    End If

    ' Starts the periodic RAM value refresh only when a device is connected.
    If app.IsConnected Then
      Me.EnableFullRefresh(True)
    End If


    ' Setup is complete, so timer ticks and screen updates may now refresh.
    Me._initializing = False
  End Sub

#End Region

#Region "Shutdown"

  ''' <summary>
  ''' Stops the timer and unregisters the polled ports before unhooking handlers and letting the
  ''' base class tear down.
  ''' </summary>
  Public Overrides Sub Destroy()
    Me.EnableFullRefresh(False)
    Me.Dispose()
    MyBase.Destroy()
  End Sub

  ''' <summary>
  ''' Undoes the hookups made in InitializeController: unloads the execution controls, removes the
  ''' grid, summary and tab handlers, and disposes the shared button editor.
  ''' </summary>
  Private Sub Dispose()
    Me.PerformAction_BlockConfig(AddressOf Me.UnloadExecutionControl)
    Me.PerformAction_BlockConfigIO(AddressOf Me.RemoveGridHandlers)
    Me.PerformAction_BlockConfig(AddressOf Me.RemoveSummaryHandlers)

    RemoveHandler Me._view.tbMain.SelectedIndexChanged, AddressOf TabSelectedIndexChanged

    Me._repositoryItem.Dispose()
  End Sub

#End Region

#Region "Init functions - data helpers - boolean - repositoryItem"

  Private Function IsFileOnly() As Boolean
    Return Me._isFileOnly
  End Function

  Private Function IsScreenReadOnly() As Boolean
    Return Me._isReadOnly
  End Function

  ''' <summary>
  ''' An execution strategy is editable only when the screen is writable and the block allows
  ''' editing for that configuration.
  ''' </summary>
  Private Function IsExEditable(cfg As ConfigType) As Boolean
    If Me.IsScreenReadOnly Then
      Return False
    End If
    Return Me._ccblock.IsExecutionStrategyEditable(cfg)
  End Function

  ''' <summary>
  ''' Sets up the button editor shown in Assignment cells. Its text box is hidden and read-only, so
  ''' the cell changes only through the button, which opens the assignment dialog.
  ''' </summary>
  Private Sub InitializeRepositoryItem()
    Me._repositoryItem.AllowNullInput = DefaultBoolean.False
    Me._repositoryItem.ReadOnly = True
    Me._repositoryItem.TextEditStyle = TextEditStyles.HideTextEditor
  End Sub

  ''' <summary>
  ''' Tags let event handlers find which tab and grid a control belongs to. The summary controls
  ''' carry the ConfigType read by GetControlConfigTag, and each grid carries its full
  ''' BlockConfigIO, read by GetControlConfigIOTag.
  ''' </summary>
  Private Sub SetControlTags(cfgio As BlockConfigIO)
    'Set here for external access instead of the controller passing it's tag to the generic control when external access needed
    Dim ctrl = Me.GetBlockSettingsControl(cfgio.ConfigType)
    ctrl.Tag = cfgio.ConfigType
    ctrl.uiDescription.Tag = cfgio.ConfigType
    ctrl.uiAssigned.Tag = cfgio.ConfigType
    ctrl.uiVisible.Tag = cfgio.ConfigType
    Me.GetGrid(cfgio).Tag = cfgio 'For external access.
  End Sub

  ''' <summary>
  ''' Positions are counted from the end, so the last three tabs (summary help, drawing help and
  ''' block properties) are found whether or not the RAM and FLASH tabs were removed. For example,
  ''' with six tabs, index 3 loads the summary help, 4 the drawing, and 5 binds the properties.
  ''' </summary>
  Private Sub TabSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
    If (Me._view.tbMain.SelectedIndex = Me._view.tbMain.TabCount - 3) Then
      Me.ShowHelp(BlockHelpType.Summary)
    ElseIf (Me._view.tbMain.SelectedIndex = Me._view.tbMain.TabCount - 2) Then
      Me.ShowHelp(BlockHelpType.Drawing)
    ElseIf (Me._view.tbMain.SelectedIndex = Me._view.tbMain.TabCount - 1) Then
      Me._view.BindBlockProperties(Me._ccblock.Properties)
    End If
  End Sub

#End Region

#Region "Data Table & GridView"

  ''' <summary>
  ''' The PortNumber and PortType column names come from the enum, so they stay fixed across
  ''' languages and can be looked up by name; the visible columns use localized captions. PortNumber
  ''' is the primary key, so the Merge in SetGridData matches rows by port number.
  ''' </summary>
  Private Function GetTableTemplate() As System.Data.DataTable
    Dim dtbl As New System.Data.DataTable
    Dim portNumberColumn As System.Data.DataColumn = dtbl.Columns.Add(System.Enum.GetName(GetType(BSColumn), BSColumn.PortNumber), GetType(Integer))
    dtbl.Columns.Add(MLString.ml_string(260, "Port Name"), GetType(String))
    dtbl.Columns.Add(MLString.ml_string(230, "Type"), GetType(String))
    dtbl.Columns.Add(MLString.ml_string(261, "Assignment"), GetType(String))
    dtbl.Columns.Add(MLString.ml_string(201, "Value"), GetType(String))
    dtbl.Columns.Add(MLString.ml_string(992, "User Description"), GetType(String))
    dtbl.Columns.Add(System.Enum.GetName(GetType(BSColumn), BSColumn.PortType), GetType(Integer))
    dtbl.PrimaryKey = New DataColumn() {portNumberColumn}
    Return dtbl
  End Function

  ''' <summary>
  ''' Builds one row for each non-null port of the requested kind in the given configuration. The
  ''' name column shows the full or short name depending on the tab's checkbox, and a hidden port's
  ''' type gets the Invisible suffix.
  ''' </summary>
  Private Function GetDataTable(cfgio As BlockConfigIO) As System.Data.DataTable
    Dim dtbl As System.Data.DataTable = Me.GetTableTemplate()

    Select Case cfgio.BlockIOType
      Case PortType.INPUT
        For Each port As ccTool.App.BlockInput In Me._ccblock.get_InputList(cfgio.ConfigType, False)
          If port Is Nothing Then Continue For
          Dim dr As DataRow = dtbl.NewRow()
          If Me.ShowFullPortNames(cfgio.ConfigType) Then
            dr(1) = port.Name
          Else
            dr(1) = port.ShortName
          End If
          If port.IsVisible Then
            dr(2) = port.DataTypeString
          Else
            dr(2) = String.Format(MLString.ml_string(993, "{0} Invisible"), port.DataTypeString)
          End If
          ' Inputs and parameters show their assignment for this configuration as text.
          dr(3) = port.get_Assignment(cfgio.ConfigType).ToString
          dr(4) = port.get_Value(cfgio.ConfigType).StringValue
          dr(5) = port.get_UserDescription(cfgio.ConfigType)
          dr(0) = port.IONumber    'Hidden column
          dr(6) = port.Type      'Hidden column
          dtbl.Rows.Add(dr)
        Next
      ' Parameters come from the block's parameter list but are read through the same BlockInput
      ' members as inputs.
      Case PortType.PARAMETER
        For Each param As ccTool.App.BlockInput In Me._ccblock.get_ParameterList(cfgio.ConfigType)
          If param Is Nothing Then Continue For
          Dim dr As DataRow = dtbl.NewRow()
          If Me.ShowFullPortNames(cfgio.ConfigType) Then
            dr(1) = param.Name
          Else
            dr(1) = param.ShortName
          End If
          If param.IsVisible Then
            dr(2) = param.DataTypeString
          Else
            dr(2) = String.Format(MLString.ml_string(993, "{0} Invisible"), param.DataTypeString)
          End If
          dr(3) = param.get_Assignment(cfgio.ConfigType).ToString
          dr(4) = param.get_Value(cfgio.ConfigType).StringValue
          dr(5) = param.get_UserDescription(cfgio.ConfigType)
          dr(0) = param.IONumber   'Hidden column
          dr(6) = param.Type  'Hidden column
          dtbl.Rows.Add(dr)
        Next
      Case PortType.OUTPUT
        For Each port As ccTool.App.BlockOutput In Me._ccblock.get_OutputList(cfgio.ConfigType)
          If port Is Nothing Then Continue For
          Dim dr As DataRow = dtbl.NewRow()
          If Me.ShowFullPortNames(cfgio.ConfigType) Then
            dr(1) = port.Name
          Else
            dr(1) = port.ShortName
          End If
          If port.IsVisible Then
            dr(2) = port.DataTypeString
          Else
            dr(2) = String.Format(MLString.ml_string(993, "{0} Invisible"), port.DataTypeString)
          End If


          ' Output values and the Assignment cell are filled only when the block is assigned in
          ' this configuration; otherwise both cells stay DBNull.
          If Me._ccblock.get_IsAssigned(cfgio.ConfigType) Then
            dr(4) = port.get_Value(cfgio.ConfigType).StringValue
            dr(3) = String.Empty 'blank for outputs in block settings page
          End If
          dr(5) = port.get_UserDescription(cfgio.ConfigType)
          dr(0) = port.IONumber   'Hidden column
          dr(6) = port.Type      'Hidden column
          dtbl.Rows.Add(dr)
        Next
    End Select

    Return dtbl
  End Function

  ''' <summary>
  ''' Binds a fresh table the first time. After that it merges the new table into the bound one, so
  ''' existing rows are updated by matching port number. Merge does not remove rows whose port
  ''' number is missing from the new table. BeginUpdate and BeginDataUpdate batch the change so the
  ''' grid redraws once.
  ''' </summary>
  Private Sub SetGridData(cfgio As BlockConfigIO)
    Dim dtbl As System.Data.DataTable = Me.GetDataTable(cfgio)
    Dim g As GridControl = GetGrid(cfgio)
    g.BeginUpdate()
    g.MainView.BeginDataUpdate()

    If g.DataSource Is Nothing Then
      g.DataSource = dtbl
    Else
      DirectCast(g.DataSource, System.Data.DataTable).Merge(dtbl)
    End If

    g.MainView.EndDataUpdate()
    g.EndUpdate()
    ' Resizes the last column to fill the grid after the data changes.
    Me.GetBlockSettingsControl(cfgio.ConfigType).ExtendLastColumn()
  End Sub

  ''' <summary>
  ''' Called from the timer. It rewrites only the Value cell of each row, finding each port by the
  ''' hidden port number and port type columns; the other cells and the set of rows are untouched.
  ''' It does nothing if the grid has no bound table yet.
  ''' </summary>
  Private Sub UpdateRAMValues(cfgio As BlockConfigIO)
    Dim gc As GridControl = GetGrid(cfgio)
    If gc IsNot Nothing AndAlso gc.DataSource IsNot Nothing Then
      Dim dataSource As DataTable = DirectCast(gc.DataSource, DataTable)

      For Each row As DataRow In dataSource.Rows
        ' Field(Of Integer) throws on DBNull, and GetDataTable fills both hidden columns for every
        ' row it adds.
        Dim portNumber As Integer = row.Field(Of Integer)(CInt(BSColumn.PortNumber))
        Dim blockIoType As PortType = CType(row.Field(Of Integer)(CInt(BSColumn.PortType)), PortType)
        Dim port As ccTool.App.IBlockIO = Me._ccblock.GetPort(portNumber, blockIoType)
        row(CInt(BSColumn.Value)) = port.get_Value(cfgio.ConfigType).StringValue
      Next

    End If
  End Sub

  ''' <summary>
  ''' Column options are applied in layers, with later writes winning. First Assignment and
  ''' UserDescription are opened, then the lock list closes columns, then outputs get Assignment
  ''' closed again. For example, an input grid on FLASH ends with every shown column locked, while
  ''' an input grid for a block assigned in RAM at security 2 leaves Assignment and UserDescription
  ''' editable.
  ''' </summary>
  Private Sub SetGridSettings(cfgio As BlockConfigIO)
    Dim view As GridView = Me.GetGridView(cfgio)

    If cfgio.BlockIOType <> PortType.OUTPUT Then
      'Assignment must be editable for the button edit popup editor
      view.Columns(CInt(BSColumn.Assignment)).OptionsColumn.ReadOnly = False
      view.Columns(CInt(BSColumn.Assignment)).OptionsColumn.AllowEdit = True
      view.Columns(CInt(BSColumn.Assignment)).OptionsColumn.AllowFocus = True
      ' The shared button editor opens the assignment dialog from RepositoryItem_ButtonClick.
      view.Columns(CInt(BSColumn.Assignment)).ColumnEdit = Me._repositoryItem
      view.Columns(CInt(BSColumn.Assignment)).ShowButtonMode = ShowButtonModeEnum.ShowAlways
    Else
      view.Columns(CInt(BSColumn.Assignment)).OptionsColumn.ReadOnly = False
      view.Columns(CInt(BSColumn.Assignment)).OptionsColumn.AllowEdit = False
      view.Columns(CInt(BSColumn.Assignment)).OptionsColumn.AllowFocus = False
    End If

    'Enable the description cell for editing
    view.Columns(CInt(BSColumn.UserDescription)).OptionsColumn.ReadOnly = False
    view.Columns(CInt(BSColumn.UserDescription)).OptionsColumn.AllowEdit = True
    view.Columns(CInt(BSColumn.UserDescription)).OptionsColumn.AllowFocus = True

    Dim toReadOnly() As Integer


    ' Assignment and UserDescription are also locked when the screen is read-only, the block is
    ' unassigned in this configuration, or the tab is FLASH. Otherwise only the name, type and
    ' value columns are locked.
    If Me.IsScreenReadOnly OrElse Not Me._ccblock.get_IsAssigned(cfgio.ConfigType) OrElse cfgio.ConfigType = ConfigType.FLASH Then
      toReadOnly = New Integer() {CInt(BSColumn.PortName), CInt(BSColumn.DataType), CInt(BSColumn.Assignment), CInt(BSColumn.Value), CInt(BSColumn.UserDescription)}
    Else
      toReadOnly = New Integer() {CInt(BSColumn.PortName), CInt(BSColumn.DataType), CInt(BSColumn.Value)}
    End If
    For i = 0 To toReadOnly.Length - 1
      Dim colnum As Integer = toReadOnly(i)
      view.Columns(colnum).OptionsColumn.ReadOnly = True
      view.Columns(colnum).OptionsColumn.AllowEdit = False
      view.Columns(colnum).OptionsColumn.AllowFocus = False
    Next
    If cfgio.BlockIOType = PortType.OUTPUT Then 'override previous setting
      Dim colnum As Integer = CInt(BSColumn.Assignment)
      view.Columns(colnum).OptionsColumn.ReadOnly = True
      view.Columns(colnum).OptionsColumn.AllowEdit = False
      view.Columns(colnum).OptionsColumn.AllowFocus = False
    End If

    'Hide Columns
    view.Columns(CInt(BSColumn.PortNumber)).Visible = False 'sort column
    view.Columns(CInt(BSColumn.PortType)).Visible = False 'port type

    ' Values are shown only for RAM inputs and outputs. FILE, FLASH and RAM parameters hide them.
    Select Case cfgio.ConfigType
      Case ConfigType.FILE, ConfigType.FLASH
        view.Columns(CInt(BSColumn.Value)).Visible = False
      Case ConfigType.RAM
        If cfgio.BlockIOType = PortType.PARAMETER Then
          view.Columns(CInt(BSColumn.Value)).Visible = False
        Else
          view.Columns(CInt(BSColumn.Value)).Visible = True
        End If
    End Select
    If cfgio.BlockIOType = PortType.OUTPUT Then
      view.Columns(CInt(BSColumn.Assignment)).Visible = False
    End If

    ' Even on RAM, the value column is hidden unless the device state is Online or Online_File,
    ' the same states in which StateChanged enables the refresh.
    If cfgio.ConfigType = ConfigType.RAM Then 'Hide value column not on a device
      If Me.App.DeviceState.State <> DeviceState.Online_File AndAlso Me.App.DeviceState.State <> DeviceState.Online Then
        view.Columns(CInt(BSColumn.Value)).Visible = False
      End If
    End If

    view = Nothing
  End Sub

  ''' <summary>
  ''' Hooks the grid's cell edits and the tab's three checkbox events, skipping the RAM and FLASH
  ''' tabs when file-only. Because this runs per grid, the tab events are hooked once per port kind,
  ''' and RemoveGridHandlers removes them the same number of times.
  ''' </summary>
  Private Sub AddGridHandlers(cfgio As BlockConfigIO)
    If Not ((cfgio.ConfigType = ConfigType.RAM Or cfgio.ConfigType = ConfigType.FLASH) And Me.IsFileOnly) Then
      AddHandler Me.GetGridView(cfgio).CellValueChanged, AddressOf Me.GridCellValueChanged
      AddHandler Me.GetBlockSettingsControl(cfgio.ConfigType).FullNameSelectionChanged, AddressOf Me.FullNameSelectionChanged
      AddHandler Me.GetBlockSettingsControl(cfgio.ConfigType).ShowInputOutputCheckedChanged, AddressOf Me.ShowInputOutputCheckedChanged
      AddHandler Me.GetBlockSettingsControl(cfgio.ConfigType).ShowExecutionStrategyCheckedChanged, AddressOf Me.ShowExecutionStrategyCheckedChanged
    End If
  End Sub

#End Region

#Region "Grid Events"

  ''' <summary>
  ''' Opens the assignment dialog for the focused row's port when the Assignment button is clicked
  ''' on an editable screen. The sender is the in-place ButtonEdit, whose parent is the grid, and
  ''' the grid's Tag gives the configuration and port kind. After OK, every grid is rebuilt, not
  ''' just this one.
  ''' </summary>
  Private Sub RepositoryItem_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles _repositoryItem.ButtonClick
    If Not Me.IsScreenReadOnly AndAlso Me.App.SecurityLevel >= 2 Then
      Dim view As GridView = DirectCast(DirectCast(DirectCast(sender, ButtonEdit).Parent, GridControl).MainView, GridView)
      If view Is Nothing OrElse view.FocusedColumn Is Nothing Then
        Return
      End If
      Select Case view.FocusedColumn.AbsoluteIndex
        Case CInt(BSColumn.Assignment)
          Dim blockname As String = Me._ccblock.BlockName
          Dim cfgio As BlockConfigIO = Me.GetControlConfigIOTag(view.GridControl)
          Dim ioType As PortType = cfgio.BlockIOType
          ' The hidden PortNumber cell identifies the port for the dialog.
          Dim portnumber As Integer = CInt(view.GetFocusedDataRow()(CInt(BSColumn.PortNumber)))
          Using dlg As New Basler.BESTCOMSPro.MainLibrary.AssignInputDialog
            If dlg.ShowDialog(Me.View, Me.App, blockname, portnumber, ioType, cfgio.ConfigType) = System.Windows.Forms.DialogResult.OK Then
              Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridData)
            End If
          End Using
      End Select
    End If
  End Sub

  Private Sub RemoveGridHandlers(cfgio As BlockConfigIO)
    RemoveHandler Me.GetGridView(cfgio).CellValueChanged, AddressOf Me.GridCellValueChanged
    RemoveHandler Me.GetBlockSettingsControl(cfgio.ConfigType).FullNameSelectionChanged, AddressOf Me.FullNameSelectionChanged
    RemoveHandler Me.GetBlockSettingsControl(cfgio.ConfigType).ShowInputOutputCheckedChanged, AddressOf Me.ShowInputOutputCheckedChanged
    RemoveHandler Me.GetBlockSettingsControl(cfgio.ConfigType).ShowExecutionStrategyCheckedChanged, AddressOf Me.ShowExecutionStrategyCheckedChanged
  End Sub

  ''' <summary>
  ''' Only UserDescription edits are written back here. PortNumber is read by its column name, which
  ''' GetTableTemplate sets to the enum name.
  ''' </summary>
  Private Sub GridCellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
    Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, GridView)
    Dim portnumber As String = CStr(gv.GetRowCellValue(e.RowHandle, System.Enum.GetName(GetType(BSColumn), BSColumn.PortNumber)))

    Dim cfgio As BlockConfigIO = Me.GetControlConfigIOTag(gv.GridControl)

    Select Case e.Column.AbsoluteIndex
      Case CInt(BSColumn.UserDescription)
        Me.UpdatePortUserDescription(CStr(e.Value), CInt(portnumber), cfgio)
    End Select
  End Sub

  ''' <summary>
  ''' A port number the block does not resolve is ignored.
  ''' </summary>
  Private Sub UpdatePortUserDescription(userDescr As String, portNumber As Integer, cfgio As BlockConfigIO)
    Dim port As ccTool.App.IBlockIO = Me._ccblock.GetPort(portNumber, cfgio.BlockIOType)
    If port IsNot Nothing Then
      port.set_UserDescription(cfgio.ConfigType, userDescr)
    End If
  End Sub

  ''' <summary>
  ''' Hands off to the base class's OnScreenUpdated. When the ScreenUpdated event fires, the handler
  ''' below rebuilds every tab, including the Port Name column.
  ''' </summary>
  Private Sub FullNameSelectionChanged(sender As Object)
    MyBase.OnScreenUpdated()
  End Sub

  ''' <summary>
  ''' Lets each tab sync its full-name checkbox during a screen update.
  ''' </summary>
  Private Sub UpdateFullPortNameCheckedState(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).UpdateShowFullPortNames()
  End Sub

  ''' <summary>
  ''' A change on one tab updates the execution strategy visibility on every tab in use.
  ''' </summary>
  Private Sub ShowExecutionStrategyCheckedChanged(sender As Object)
    Me.PerformAction_BlockConfig(AddressOf Me.UpdateShowExecutionStrategyCheckedState)
  End Sub

  Private Sub UpdateShowExecutionStrategyCheckedState(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).UpdateExecutionStrategyVisibility()
  End Sub

  ''' <summary>
  ''' Same pattern for the input/output visibility checkbox.
  ''' </summary>
  Private Sub ShowInputOutputCheckedChanged(sender As Object)
    Me.PerformAction_BlockConfig(AddressOf Me.UpdateShowInputOutputCheckedState)
  End Sub

  Private Sub UpdateShowInputOutputCheckedState(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).UpdateTabVisibility()
  End Sub

#End Region

#Region "Block Info"

  ''' <summary>
  ''' Writes the tab's description text to the block for that configuration; called when the
  ''' description box loses focus.
  ''' </summary>
  Private Sub SaveBlockInfo_Description(userDescription As String, cfg As ConfigType)
    Me._ccblock.set_UserDescription(cfg, userDescription)
  End Sub

  Private Sub SaveBlockInfo_IsAvailable(val As Boolean, cfg As ConfigType)
  End Sub

  Private Sub SaveBlockInfo_IsVisible(val As Boolean, cfg As ConfigType)
  End Sub

  ''' <summary>
  ''' The checkboxes are filled from the block but disabled, so visibility and assignment are shown
  ''' here, not edited.
  ''' </summary>
  Private Sub UpdateSummaryData(cfg As ConfigType)
    Dim ctrl As BlockSettingControl = Me.GetBlockSettingsControl(cfg)
    ctrl.uiDescription.Text = Me._ccblock.get_UserDescription(cfg)
    ctrl.uiVisible.Checked = Me._ccblock.IsVisible(cfg)
    ctrl.uiAssigned.Checked = Me._ccblock.get_IsAssigned(cfg)

    ctrl.uiVisible.Enabled = False
    ctrl.uiAssigned.Enabled = False
  End Sub

  ''' <summary>
  ''' The RAM and FLASH description boxes are hooked only when a device is connected.
  ''' </summary>
  Private Sub AddSummaryHandlers(cfg As ConfigType)
    If (cfg = ConfigType.RAM Or cfg = ConfigType.FLASH) And Me.IsFileOnly() Then
      'Do not hook the device tab controls when device not connected.  view data only
    Else
      AddHandler Me.GetBlockSettingsControl(cfg).uiDescription.LostFocus, AddressOf Me.DescriptionLostFocus
    End If
  End Sub

  ''' <summary>
  ''' Skipped while _initializing is set.
  ''' </summary>
  Private Sub RemoveSummaryHandlers(cfg As ConfigType)
    If Not Me._initializing Then
      RemoveHandler Me.GetBlockSettingsControl(cfg).uiDescription.LostFocus, AddressOf Me.DescriptionLostFocus
    End If
  End Sub

  ''' <summary>
  ''' The TextBox's Tag, set in SetControlTags, names the configuration to save to.
  ''' </summary>
  Private Sub DescriptionLostFocus(sender As Object, e As System.EventArgs)
    Me.SaveBlockInfo_Description(DirectCast(sender, TextBox).Text, Me.GetControlConfigTag(DirectCast(sender, Control)))
  End Sub

  Private Sub AvailableChanged(sender As Object, e As System.EventArgs)
    If Not Me._initializing Then
      Me.SaveBlockInfo_IsAvailable(DirectCast(sender, CheckBox).Checked, Me.GetControlConfigTag(DirectCast(sender, Control)))
    End If
  End Sub

  Private Sub VisibleChanged(sender As Object, e As System.EventArgs)
    If Not Me._initializing Then
      Me.SaveBlockInfo_IsVisible(DirectCast(sender, CheckBox).Checked, Me.GetControlConfigTag(DirectCast(sender, Control)))
    End If
  End Sub

#End Region

#Region "Execution Settings"

  ''' <summary>
  ''' Fills the summary fields and gives the execution strategy control the application,
  ''' configuration and block name. UnloadExecutionControl undoes this at shutdown.
  ''' </summary>
  Private Sub InitializeExecutionControl(cfg As ConfigType)

    Dim ctrl As BlockSettingControl = Me.GetBlockSettingsControl(cfg)
    ctrl.uiDescription.Text = Me._ccblock.get_UserDescription(cfg)
    ctrl.uiVisible.Checked = Me._ccblock.IsVisible(cfg)
    ctrl.uiAssigned.Checked = Me._ccblock.get_IsAssigned(cfg)

    ctrl.uiExecutionStrategyControl.Initialize(Me.App, cfg, Me._ccblock.BlockName, True, False)
  End Sub

  Private Sub UpdateExecutionControls(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).uiExecutionStrategyControl.UpdateControls()
  End Sub

  ''' <summary>
  ''' Refresh used on screen and state changes: reloads the summary fields, then the execution
  ''' control's enabled state and its data.
  ''' </summary>
  Private Sub UpdateExecutionData(cfg As ConfigType)

    Dim ctrl As BlockSettingControl = Me.GetBlockSettingsControl(cfg)
    ctrl.uiDescription.Text = Me._ccblock.get_UserDescription(cfg)
    ctrl.uiVisible.Checked = Me._ccblock.IsVisible(cfg)
    ctrl.uiAssigned.Checked = Me._ccblock.get_IsAssigned(cfg)

    ctrl.uiExecutionStrategyControl.UpdateControls()
    ctrl.uiExecutionStrategyControl.UpdateData()
  End Sub

  Private Sub UnloadExecutionControl(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).uiExecutionStrategyControl.Unload()
  End Sub

#End Region

#Region "Get info from controls"

  ''' <summary>
  ''' Maps a configuration to its tab control. Returns Nothing before the view exists or for any
  ''' other configuration.
  ''' </summary>
  Private Function GetBlockSettingsControl(cfgType As ConfigType) As BlockSettingControl
    If Me._view Is Nothing Then
      Return Nothing
    Else
      Select Case cfgType
        Case ConfigType.RAM : Return Me._view.uiCtrlRam
        Case ConfigType.FLASH : Return Me._view.uiCtrlFlash
        Case ConfigType.FILE : Return Me._view.uiCtrlFile
        Case Else : Return CType(Nothing, BlockSettingControl)
      End Select
    End If
  End Function

  ''' <summary>
  ''' Picks the grid for the port kind on the configuration's tab; GetGridView does the same for the
  ''' grid's main view.
  ''' </summary>
  Private Function GetGrid(cfgio As BlockConfigIO) As GridControl
    Dim gctl As BlockSettingControl = Me.GetBlockSettingsControl(cfgio.ConfigType)
    Select Case cfgio.BlockIOType
      Case PortType.INPUT : Return gctl.uiGridInputs
      Case PortType.PARAMETER : Return gctl.uiGridParams
      Case PortType.OUTPUT : Return gctl.uiGridOutputs
      Case Else
        gctl = Nothing
        Return CType(Nothing, GridControl)
    End Select
  End Function

  Private Function GetGridView(cfgio As BlockConfigIO) As GridView
    Dim gctl As BlockSettingControl = Me.GetBlockSettingsControl(cfgio.ConfigType)
    Select Case cfgio.BlockIOType
      Case PortType.INPUT : Return gctl.uiGridVwInputs
      Case PortType.PARAMETER : Return gctl.uiGridVwParams
      Case PortType.OUTPUT : Return gctl.uiGridVwOutputs
      Case Else
        gctl = Nothing
        Return CType(Nothing, GridView)
    End Select
  End Function

  Private Function GetControlConfigTag(ctrl As Control) As ConfigType
    Return CType(ctrl.Tag, ConfigType)
  End Function

  ''' <summary>
  ''' The Tag holds the BlockConfigIO from SetControlTags. For an untagged control this returns
  ''' Nothing, which for this structure is its default value.
  ''' </summary>
  Private Function GetControlConfigIOTag(ctrl As Control) As BlockConfigIO
    Dim result As Object = ctrl.Tag
    If result Is Nothing Then
      Return Nothing
    Else
      Return CType(result, BlockConfigIO)
    End If
  End Function

#End Region

#Region "Individual control settings for each tab"

  Private Sub DisableSummaryControls(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).uiDescription.Enabled = False
  End Sub

  Private Sub EnableSummaryControls(cfg As ConfigType)
    Me.GetBlockSettingsControl(cfg).uiDescription.Enabled = True
  End Sub

  ''' <summary>
  ''' Read by GetDataTable on every rebuild, so toggling the checkbox takes effect at the next grid
  ''' refresh.
  ''' </summary>
  Private Function ShowFullPortNames(cfg As ConfigType) As Boolean
    Return Me.GetBlockSettingsControl(cfg).uiFullPortName.Checked
  End Function

#End Region


#Region "Help"

  ''' <summary>
  ''' Looks up the block's HTML and PDF help in the application's help collection and loads the
  ''' requested one into the view once; later visits keep what is already loaded. Does nothing if no
  ''' block was found.
  ''' </summary>
  Private Sub ShowHelp(ByVal nType As BlockHelpType)
    If Not Me._ccblock Is Nothing Then
      Dim bhc As BlockHelpCollection = Me.App.Dac.BlockHelpFiles

      Dim HTMLFile As String = bhc.FindHTML(Me._ccblock)
      Dim pdfFile As String = bhc.FindPDF(Me._ccblock)

      Select Case nType
        Case BlockHelpType.Summary
          If (Not Me._summaryHelpLoaded) Then
            Me._view.wbSummary.Navigate(HTMLFile)
            Me._summaryHelpLoaded = True
          End If
        Case BlockHelpType.Drawing
          If (Not Me._pdfHelpLoaded) Then
            Me._view.PdfViewer1.FileName = pdfFile
            Me._pdfHelpLoaded = True
          End If
      End Select
    End If
  End Sub

#End Region

#Region "Control General Settings"

  ''' <summary>
  ''' Configuration order used by PerformAction_BlockConfig and as the outer loop of
  ''' PerformAction_BlockConfigIO.
  ''' </summary>
  Private Function GetConfigList() As System.Collections.IEnumerable
    Return New ConfigType() {ConfigType.RAM, ConfigType.FLASH, ConfigType.FILE}
  End Function
  ''' <summary>
  ''' The port kinds each configuration shows, one grid each.
  ''' </summary>
  Private Function GetBlockIOList() As System.Collections.IEnumerable
    Return New PortType() {PortType.INPUT, PortType.PARAMETER, PortType.OUTPUT}
  End Function
  ''' <summary>
  ''' Runs fn once per grid. Reusing one BlockConfigIO local works because the structure is passed
  ''' by value, so each call receives its own copy. Online there are nine calls: RAM inputs, RAM
  ''' parameters, RAM outputs, then the same three for FLASH and then FILE.
  ''' </summary>
  Private Sub PerformAction_BlockConfigIO(fn As PerformAction_ConfigBlockIODelegate)
    Dim cfgio As New BlockConfigIO

    If Me.IsFileOnly Then
      'Only screen to file screen is available, no device connected
      cfgio.ConfigType = ConfigType.FILE
      For Each ioi In Me.GetBlockIOList()
        cfgio.BlockIOType = ioi
        fn.Invoke(cfgio)
      Next
    Else

      For Each cfgi In Me.GetConfigList()
        cfgio.ConfigType = cfgi
        For Each ioi In Me.GetBlockIOList()
          cfgio.BlockIOType = ioi
          fn.Invoke(cfgio)
        Next
      Next
    End If
  End Sub

  ''' <summary>
  ''' Runs fn once per tab: FILE alone when file-only, otherwise RAM, FLASH and FILE in that order.
  ''' </summary>
  Private Sub PerformAction_BlockConfig(fn As PerformAction_BlockConfigDelegate)
    If Me.IsFileOnly Then
      'Only screen to file screen is available, no device connected
      fn.Invoke(ConfigType.FILE)
    Else
      For Each cfg In Me.GetConfigList()
        fn.Invoke(cfg)
      Next
    End If
  End Sub

#End Region

#Region "Poll Device"

  'indicates change in device online/offline/disconnect etc.
  Private Sub BlockSettingsController_ScreenUpdated() Handles MyBase.ScreenUpdated
    ' Sets _initializing for the whole rebuild, so timer ticks skip and a nested screen update
    ' does nothing. Checkbox states and summaries are synced before the grids, and column options
    ' are set before the data.
    If Me._initializing = False Then
      Me._initializing = True
      Me.PerformAction_BlockConfig(AddressOf Me.UpdateFullPortNameCheckedState)
      Me.PerformAction_BlockConfig(AddressOf Me.UpdateSummaryData)
      Me.PerformAction_BlockConfig(AddressOf Me.UpdateExecutionData)
      Me.PerformAction_BlockConfig(AddressOf Me.UpdateShowExecutionStrategyCheckedState)
      Me.PerformAction_BlockConfig(AddressOf Me.UpdateShowInputOutputCheckedState)
      Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridSettings)
      Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridData)
      If Me.IsScreenReadOnly() Then
        Me.PerformAction_BlockConfig(AddressOf Me.DisableSummaryControls)
      End If
      Me._initializing = False
    End If
  End Sub

  ''' <summary>
  ''' Recomputes read-only from the current level, then reapplies column locks, reloads the grids,
  ''' and enables or disables the description boxes and execution controls to match.
  ''' </summary>
  Private Sub BlockSettingsController_SecurityLevelChanged(newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
    Me._isReadOnly = Me.App.SecurityLevel < 2
    Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridSettings)
    Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridData)
    If Me.IsScreenReadOnly() Then
      Me.PerformAction_BlockConfig(AddressOf Me.DisableSummaryControls)
    Else
      Me.PerformAction_BlockConfig(AddressOf Me.EnableSummaryControls)
    End If
    Me.PerformAction_BlockConfig(AddressOf Me.UpdateExecutionControls)
  End Sub

  ''' <summary>
  ''' Refreshes execution data and column options for the new state, then keeps the value refresh
  ''' running only in Online and Online_File.
  ''' </summary>
  Private Sub BlockSettingsController_StateChanged(newState As ccTool.App.ControllerState) Handles MyBase.StateChanged
    Me.PerformAction_BlockConfig(AddressOf Me.UpdateExecutionData)
    Me.PerformAction_BlockConfigIO(AddressOf Me.SetGridSettings)
    Select Case newState.State
      Case DeviceState.Online, DeviceState.Online_File
        Me.EnableFullRefresh(True)
      Case Else
        Me.EnableFullRefresh(False)
    End Select
  End Sub
#End Region

#Region "Timer to update Ports View"

  ''' <summary>
  ''' A Windows Forms timer, so ticks run on the UI thread between other UI events.
  ''' </summary>
  Private _timer As Windows.Forms.Timer

  ''' <summary>
  ''' Tick period. ProcessTimerTick reapplies it if the timer's interval differs.
  ''' </summary>
  Private _interval As TimeSpan = TimeSpan.FromSeconds(3)
  ''' <summary>
  ''' Guards EnableFullRefresh so a repeated enable or disable does nothing.
  ''' </summary>
  Private _refreshEnabled As Boolean = False

  ''' <summary>
  ''' Copies values into the RAM grids only while the first tab is selected and no setup or refresh
  ''' is running. Errors are logged rather than raised, and _initializing is cleared afterwards in
  ''' every case.
  ''' </summary>
  Protected Sub ProcessTimerTick(ByVal myObject As System.Object, ByVal myEventArgs As System.EventArgs)
    Try
      If Me._view.tbMain.SelectedIndex = 0 AndAlso Not Me._initializing Then
        Me._initializing = True
        'if on ram tab then update that else update value cell in ram grid and leave other tabs alone
        Dim cfgio As New BlockConfigIO
        cfgio.ConfigType = ConfigType.RAM
        For Each ioi In Me.GetBlockIOList()
          cfgio.BlockIOType = CType(ioi, PortType)
          Me.UpdateRAMValues(cfgio)
        Next
      End If

    Catch ex As Exception
      MyBase.Log.[Error](ex)
    Finally
      Me._initializing = False

    End Try


    ' The timer takes whole milliseconds, so 3 seconds becomes 3000.
    If Me._timer.Interval <> Me._interval.TotalMilliseconds Then
      Me._timer.Interval = Convert.ToInt32(Me._interval.TotalMilliseconds)
    End If
  End Sub

  ''' <summary>
  ''' Enabling registers the block's ports with the application's real-time read job and starts the
  ''' timer. Disabling unregisters them, then stops and disposes the timer. Thanks to
  ''' _refreshEnabled, each branch runs only when the state actually changes.
  ''' </summary>
  Friend Sub EnableFullRefresh(enable As Boolean)
    If Me._timer Is Nothing Then
      Me._timer = New Windows.Forms.Timer
    End If
    If enable AndAlso Not Me._refreshEnabled Then
      Me._refreshEnabled = True
      AddHandler Me._timer.Tick, AddressOf Me.ProcessTimerTick
      Me._timer.Interval = Convert.ToInt32(Me._interval.TotalMilliseconds)
      SetupRefreshTask(True)
      Me._timer.Start()
    ElseIf Not enable AndAlso Me._refreshEnabled Then
      Me.SetupRefreshTask(False)
      If Me._timer IsNot Nothing Then
        Me._timer.Stop()
        Me._timer.Dispose()
        RemoveHandler Me._timer.Tick, AddressOf Me.ProcessTimerTick
      End If
      Me._refreshEnabled = False
    End If
  End Sub

  ''' <summary>
  ''' Adds or removes each input from get_InputList(True) and each output of this block on the
  ''' application's real-time task, keyed by block number, port number and port type; parameters are
  ''' not registered. The task must be a ReadSelectedPortsJob for the cast to succeed.
  ''' </summary>
  Private Sub SetupRefreshTask(addPorts As Boolean)
    For Each p In Me._ccblock.get_InputList(True)
      If addPorts Then
        DirectCast(Me.App.RealTimeTask, ReadSelectedPortsJob).AddPort(Me._ccblock.BlockNumber, p.IONumber, p.Type)
      Else
        DirectCast(Me.App.RealTimeTask, ReadSelectedPortsJob).RemovePort(Me._ccblock.BlockNumber, p.IONumber, p.Type)
      End If
    Next
    For Each p In Me._ccblock.OutputList
      If addPorts Then
        DirectCast(Me.App.RealTimeTask, ReadSelectedPortsJob).AddPort(Me._ccblock.BlockNumber, p.IONumber, p.Type)
      Else
        DirectCast(Me.App.RealTimeTask, ReadSelectedPortsJob).RemovePort(Me._ccblock.BlockNumber, p.IONumber, p.Type)
      End If
    Next
  End Sub

#End Region

  Private WithEvents _repositoryItem As RepositoryItemButtonEdit = New RepositoryItemButtonEdit()

End Class
