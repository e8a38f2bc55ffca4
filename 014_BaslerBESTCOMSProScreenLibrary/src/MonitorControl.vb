' Edits the list of elements shown on one monitor view: coils, holding registers, memory addresses
' and block input or output ports, each kept as a row of a DataTable bound to uiMonitorLocations.
' Initialize fills the block and data type lists and subscribes to MonitorBL change notices.
' EditMonitorView then loads a monitor's element rows and its engineering-units table, and
' PerformDBUpdate hands both tables back to MonitorBL. Add, Edit, Remove and the move buttons
' first call IsEnabled. When edit locking is enforced, it refuses a locked view, reloads the rows
' and may take the lock, which Apply or the inner Cancel releases. Apply builds or rewrites rows
' through CreateNewLocationRow, UpdateRow and GetElementName, and changes made here go through
' OnMonitorChanged with _changedByMe set, so an echoed element notice does not reload the list.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Friend Class MonitorControl

#Region "Member Variables"

    Private Const GET_EDITLOCK_QUERY As String = "SELECT EditLock FROM MonitorViews WHERE ViewID='@ViewID'"
    Private Const SET_EDITLOCK_QUERY As String = "UPDATE MonitorViews SET EditLock=1 WHERE ViewID='@ViewID'"
    Private Const CLEAR_EDITLOCK_QUERY As String = "UPDATE MonitorViews SET EditLock=0 WHERE ViewID='@ViewID'"

    ''' <summary>
    ''' Application services that supply the block list and product info. Initialize sets it, so
    ''' Initialize has to run before the add and edit handlers are used.
    ''' </summary>
    Private _app As IApplication

    ''' <summary>
    ''' Identifier of the monitor view being edited. IsEnabled, the lock calls, CreateNewLocationRow
    ''' and the MonitorBL notice filter all key on it. OnCancelUpdates empties it, after which no
    ''' notice matches.
    ''' </summary>
    Private _monitorID As String
    Private _isEditMode As Boolean 'Determines if we are in the addition or editing mode
    ''' <summary>
    ''' Engineering-units settings for the element in the definition panel. It is a fresh instance
    ''' on Add, or is read from _engUnitsTable on Edit, and UpdateRow copies it into the units
    ''' table.
    ''' </summary>
    Private _engUnits As EngineeringUnits
    ''' <summary>
    ''' When False, no locking happens: IsEnabled skips its checks, IsLocked returns False and
    ''' ClearEditLock does nothing.
    ''' </summary>
    Private _enforceEditLock As Boolean
    ''' <summary>
    ''' Parent window passed to the message boxes shown by this control.
    ''' </summary>
    Private _owner As Form
    ''' <summary>
    ''' True only after TryLockMonitor succeeded for this control, and cleared only after
    ''' UnLockMonitor succeeds, so an unlock is attempted only for a lock this control took.
    ''' </summary>
    Private _ownsEditLock As Boolean = False
    ''' <summary>
    ''' Set just before this control raises MonitorChanged or SaveMonitor. While it is set, an
    ''' UpdateMonitorElements notice does not reload the list over the local rows, and any matching
    ''' notice resets it.
    ''' </summary>
    Private _changedByMe As Boolean = False

    ''' <summary>
    ''' Set when Initialize hides the save and cancel buttons; OnMonitorChanged then skips sorting
    ''' the element table.
    ''' </summary>
    Private _autoSave As Boolean = False

    ''' <summary>
    ''' Engineering-units rows for the current monitor. The Insert, Update, Delete and Read helpers
    ''' below change only this in-memory table, and PerformDBUpdate passes it to MonitorBL.
    ''' </summary>
    Private _engUnitsTable As DataTable

    'Get a logger for our class
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.MonitorControl")

#End Region ' " Member Variables "

#Region " Public Enuums "
    ''' <summary>
    ''' Kinds of monitor element stored in the EntryType column. Unknown is 0 and Input is 1, and
    ''' GetElementName relies on Input being 1.
    ''' </summary>
    Public Enum ElementType
        Unknown
        Input
        Output
        Memory
        HoldingRegister
        Coil
    End Enum
#End Region ' " Public Enuums "

#Region "Private Enums"
    ''' <summary>
    ''' Values written to the ControllerId column of new register rows; rows for legacy devices get
    ''' 0 instead.
    ''' </summary>
    Private Enum ControllerID
        Controller1 = 1
        Controller2 = 2
    End Enum

    ''' <summary>
    ''' Direction for MoveItem, kept in _movDirection so that timer ticks repeat the last button
    ''' pressed.
    ''' </summary>
    Private Enum MoveDirection
        Down
        Up
    End Enum
#End Region '"Private Enums"

#Region "Public Properties"

    ''' <summary>
    ''' Call before EditMonitorView. It binds the block and data type combo boxes, switches to
    ''' autosave mode when the save buttons are hidden, and hides the controller selector on legacy
    ''' devices. It also subscribes to MonitorBL.MonitorChanged, which the Disposed handler
    ''' unsubscribes.
    ''' </summary>
    Public Sub Initialize(owner As Form, app As IApplication, _
                          Optional hideSaveButton As Boolean = False)

        _owner = owner
        _app = app

        'Hide the edit panel
        uiDefinitionPnl.Visible = False

        'Fill the list of blocks
        LoadBlockList()

        'Fill the combo boxes with the datatypes
        LoadDataTypes(cboMemoryDatatype)
        LoadDataTypes(cboRegisterDatatype)

        'If we've been told to hide the save & cancel buttons,
        ' then turn on autosave.
        If hideSaveButton Then
            Me.uiSave.Visible = False
            Me.uiCancel1.Visible = False
            ' In autosave mode the title box is disabled as well, so the title cannot be changed
            ' from this control.
            Me.uiMonitorTitle.Enabled = False

            _autoSave = True
        End If

        ' Legacy devices have no controller selection. uiAdd and uiEdit also skip the selector for
        ' them, and uiApply reads its visibility when building register rows.
        If _app.ProductInfo.IsLegacyDevice() Then
            Me.uiControllerLbl.Visible = False
            Me.uiControllerNumber.Visible = False
        End If

        'Hook the monitor change event
        AddHandler MonitorBL.MonitorChanged, AddressOf MonitorBL_MonitorChanged

    End Sub

    <Browsable(False)>
    Public ReadOnly Property MonitorName As String
        Get
            Return uiMonitorTitle.Text
        End Get
    End Property

    ''' <summary>
    ''' Leaves the local tables untouched; only the lock is released, and only if this control holds
    ''' it.
    ''' </summary>
    Public Sub AbortUpdates()
        If (_ownsEditLock) Then ClearEditLock()
    End Sub

    ''' <summary>
    ''' Switches to another monitor view. The element rows are rebound, replacing the previous table
    ''' as DataSource, and the engineering-units table is replaced. The shown title comes from the
    ''' caller rather than from MonitorBL.
    ''' </summary>
    Public Sub EditMonitorView(monitorID As String, monitorName As String, enforceEditLock As Boolean)

        _monitorID = monitorID
        ' IsEnabled, IsLocked and ClearEditLock all read this flag, so it applies from here on to
        ' every later button press.
        _enforceEditLock = enforceEditLock

        LoadMonitor(monitorID)
        LoadEngUnits(monitorID)

        uiMonitorTitle.Text = monitorName

    End Sub

    ''' <summary>
    ''' Writes back the element table bound to the list with its pending row changes, then the
    ''' engineering-units table if one was loaded. Nothing here releases the edit lock.
    ''' </summary>
    Public Sub PerformDBUpdate()

        'setting the updated monitor locations
        Dim mdTable As DataTable
        mdTable = TryCast(Me.uiMonitorLocations.DataSource, DataTable)
        MonitorBL.MonitorElements.UpdateMonitorElementsTable(_monitorID, mdTable)

        If (_engUnitsTable IsNot Nothing) Then
            MonitorBL.EngineeringUnits.UpdateEngrUnits(_engUnitsTable)
        End If

    End Sub

#End Region '"Public Properties"

#Region "Database Stuff"

    ''' <summary>
    ''' Loads the list of blocks to uiAddBlock.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadBlockList()
        ' Items are the non-null blocks sorted by name. uiEdit later looks a block up in this
        ' array by BlockNumber, and selecting one fires cboAddBlock_SelectedValueChanged, which
        ' binds its ports.
        cboAddBlock.ValueMember = "BlockNumber"
        cboAddBlock.DisplayMember = "BlockName"
        cboAddBlock.DataSource = (From b In _app.BlockList.ToArray() Where Not (b Is Nothing) Order By b.BlockName).ToArray()
    End Sub

    ''' <summary>
    ''' Binds a combo box to every IODataType, shown by its description, with SelectedValue giving
    ''' the enum's integer value. Because the dictionary is keyed by description, two members
    ''' sharing a description would leave only the later one.
    ''' </summary>
    Private Sub LoadDataTypes(ByRef cbo As ComboBox, Optional _16BitOnly As Boolean = False)

        'Create local dictionary
        Dim dataTypes As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)

        'Loads a dictionary with all the IODataTypes and Descriptions
        For Each dt As IODataType In [Enum].GetValues(GetType(IODataType))

            dataTypes(Types.GetDescription(dt)) = dt

        Next

        'Set the DisplayMember and ValueMember
        cbo.DisplayMember = "Key"
        cbo.ValueMember = "Value"

        'Finally, set the datasource
        cbo.DataSource = New BindingSource(dataTypes, Nothing)

    End Sub

    ''' <summary>
    ''' Rebinds the list to the element table MonitorBL returns for the monitor, which drops the
    ''' current selection. The button states are then refreshed because the row count may have
    ''' changed.
    ''' </summary>
    Private Sub LoadMonitor(monitorID As String)

        uiMonitorLocations.DisplayMember = AppTables.MonitorElements.ElementName.ToString
        uiMonitorLocations.ValueMember = AppTables.MonitorElements.MonitorElementID.ToString

        uiMonitorLocations.DataSource = MonitorBL.MonitorElements.GetMonitorDefinition(monitorID)

        UpdateButtonVisibility()

    End Sub

    ''' <summary>
    ''' Disposes any earlier units table before replacing it, so only the current monitor's table is
    ''' held.
    ''' </summary>
    Private Sub LoadEngUnits(monitorID As String)

        If (_engUnitsTable IsNot Nothing) Then _engUnitsTable.Dispose()
        _engUnitsTable = MonitorBL.EngineeringUnits.GetEngrUnitsForMonitor(monitorID)

    End Sub

    ''' <summary>
    ''' Binds the port combo box to the block's inputs followed by its outputs in one BlockIO array;
    ''' uiEdit casts the DataSource back to BlockIO() to find a stored port.
    ''' </summary>
    Private Sub BindBlockPorts(block As Block)

        'Setting inputs to the Block.InputList
        Dim BlockIOList As New List(Of BlockIO)
        BlockIOList.AddRange(block.get_InputList(True).ToArray)
        BlockIOList.AddRange(block.OutputList.ToArray)

        'Set the ValueMember
        cboAddInputOutput.ValueMember = "Type"
        cboAddInputOutput.DisplayMember = "Name"
        cboAddInputOutput.DataSource = (From p In BlockIOList Select p).ToArray

    End Sub

#End Region ' "Database Stuff"

#Region "Monitor Item Handling"

    ''' <summary>
    ''' Add needs only the view to be unlocked. Remove, Edit and both move buttons also need at
    ''' least one element in the list.
    ''' </summary>
    Private Sub UpdateButtonVisibility()

        Dim locked As Boolean

        locked = IsLocked()

        uiAdd.Enabled = (Not locked)

        If (Not locked AndAlso uiMonitorLocations.Items.Count > 0) Then

            uiRemove.Enabled = True
            uiEdit.Enabled = True
            btnMoveUp.Enabled = True
            btnMoveDown.Enabled = True

        Else

            uiRemove.Enabled = False
            uiEdit.Enabled = False
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' Builds a new element row for the current monitor by column position and appends it to the
    ''' bound table. Column 0 gets the monitor ID, 1 a new Guid, 2 the next entry index, 4 the
    ''' element type, and the other columns fixed defaults; the caller fills in the name and
    ''' address. Columns 12 and 13 get 1 and 2 for a holding register, 1 and -1 for a coil, -1 and 4
    ''' for memory, and -1 and -1 otherwise.
    ''' </summary>
    Private Function CreateNewLocationRow(elmType As ElementType) As DataRow

        Dim locTable As DataTable = TryCast(Me.uiMonitorLocations.DataSource, DataTable)
        Dim locRow As DataRow = locTable.NewRow()

        Dim cid As Integer = -1
        Dim nr As Integer = -1

        locRow(0) = _monitorID
        locRow(1) = Guid.NewGuid
        locRow(2) = GetNextEntryIndex()

        'name filled later

        locRow(4) = elmType

        'not sure about these attributes
        locRow(5) = "0"
        locRow(6) = 0
        locRow(7) = 0
        locRow(8) = 0
        locRow(9) = 0
        locRow(11) = 1

        Select Case elmType

            Case ElementType.Coil
                cid = 1

            Case ElementType.HoldingRegister
                cid = 1
                nr = 2

            Case ElementType.Memory
                nr = 4

                'the rest of the elements pretty much don't matter

        End Select

        locRow(12) = cid
        locRow(13) = nr
        locRow(14) = 0

        ' LoadDataRow with False puts the values into the table as a row in the Added state and
        ' returns that row. The detached row from NewRow only collects the values, so callers must
        ' use the returned row.
        locRow = locTable.LoadDataRow(locRow.ItemArray, False)
        Return locRow

    End Function

    ''' <summary>
    ''' Highest EntryIndex among rows not marked Deleted. Deleted rows are skipped because reading
    ''' their current values throws, and an empty list gives FirstOrDefault's 0.
    ''' </summary>
    Private Function GetMaxEntryIndex() As Integer

        'Get the Entry Index of the item with the highest index
        Dim maxEntryIndex = (From entry As DataRow In CType(uiMonitorLocations.DataSource, DataTable)
                             Where entry.RowState <> DataRowState.Deleted _
                             Order By entry.Field(Of Integer)(AppTables.MonitorElements.EntryIndex.ToString) Descending
                             Select entry.Field(Of Integer)(AppTables.MonitorElements.EntryIndex.ToString)).FirstOrDefault()

        Return maxEntryIndex

    End Function

    ''' <summary>
    ''' New rows go after the last one: an empty list gives 1, and a list whose highest index is 4
    ''' gives 5. Loops in uiApply call this once per row, and each call sees the rows already added.
    ''' </summary>
    Private Function GetNextEntryIndex() As Integer
        Return GetMaxEntryIndex() + 1
    End Function

    ''' <summary>
    ''' Guard run before a list change. With locking enforced, it refuses a view that
    ''' IsMonitorLocked reports as locked and shows a message. Otherwise it reloads the rows from
    ''' MonitorBL, restores the previous selection, and refuses if that element vanished. With
    ''' isEdit it then tries to take the lock, recording ownership only when TryLockMonitor
    ''' succeeds.
    ''' </summary>
    Private Function IsEnabled( Optional isEdit As Boolean = False ) As Boolean

        If (_enforceEditLock) Then

            Dim msgId As String
            Dim msg As String
            Dim selValue As Object

            If (MonitorBL.MonitorViews.IsMonitorLocked( _monitorID )) Then

                msgId = "You cannot edit this view because it is already opened for edit elsewhere."
                msg = MLString.ml_string(1025, msgId)

                CustomMessageBoxController.ShowMessage(_owner, msg, "", "BESTCOMS™Pro Message", _
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)
                Return False

            Else

                ' The reload below replaces the DataSource and loses the selection, so the
                ' selected key is saved first.
                selValue = uiMonitorLocations.SelectedValue
                LoadMonitor(_monitorID)

                If (selValue IsNot Nothing) Then

                    uiMonitorLocations.SelectedValue = selValue

                    ' A Nothing SelectedValue after the assignment is taken to mean that the
                    ' reloaded rows no longer contain the element.
                    If (uiMonitorLocations.SelectedValue Is Nothing) Then

                        msgId = "The item selected no longer exists in the list."
                        msg = MLString.ml_string(1026, msgId)
                        CustomMessageBoxController.ShowMessage(_owner, msg, "", "BESTCOMS™Pro Message", _
                            MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)
                        Return False

                    End If


                End If

                If (isEdit) Then

                    If (MonitorBL.MonitorViews.TryLockMonitor(_monitorID)) Then

                        _ownsEditLock = True

                    End If

                End If

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Releases the lock only when enforcement is on and this control took it. If UnLockMonitor
    ''' fails, _ownsEditLock stays True, so a later call from Apply, Cancel or AbortUpdates tries
    ''' again.
    ''' </summary>
    Private Sub ClearEditLock()

        If (_enforceEditLock) Then

            If (_ownsEditLock) Then

                If (MonitorBL.MonitorViews.UnLockMonitor(_monitorID)) Then

                    _ownsEditLock = False

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Without enforcement the view always counts as unlocked, so the buttons depend only on the
    ''' list contents.
    ''' </summary>
    Private Function IsLocked() As Boolean

        Dim locked As Boolean = False

        If (_enforceEditLock) Then

            locked = MonitorBL.MonitorViews.IsMonitorLocked(_monitorID)

        End If

        Return locked

    End Function

    ''' <summary>
    ''' Sets _changedByMe before raising, so an UpdateMonitorElements notice received while it is
    ''' set does not reload the list. Without autosave, the bound table is then sorted through
    ''' MonitorBL.MonitorElements.SortElements.
    ''' </summary>
    Private Sub OnMonitorChanged()
        _changedByMe = True
        RaiseEvent MonitorChanged(Me, New EventArgs())

        If Not _autoSave Then MonitorBL.MonitorElements.SortElements(TryCast(Me.uiMonitorLocations.DataSource, DataTable))

    End Sub

    ''' <summary>
    ''' Clearing the ID makes MonitorBL_MonitorChanged ignore all later notices, since it only acts
    ''' on non-empty event IDs and those never equal the empty string.
    ''' </summary>
    Private Sub OnCancelUpdates()
        _changedByMe = False
        _monitorID = String.Empty

        RaiseEvent CancelEdits(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Sets _changedByMe before raising SaveMonitor, so an element notice received while the owner
    ''' saves is not treated as an outside change.
    ''' </summary>
    Private Sub OnSaveMonitor()
        _changedByMe = True
        RaiseEvent SaveMonitor(Me, New EventArgs())
    End Sub

    Private Function Is32Bit(dataType As IODataType) As Boolean
        Return Types.Is32BitDataType(dataType)
    End Function

    ''' <summary>
    ''' Copies the definition panel into an element row, choosing the branch by the row's stored
    ''' EntryType. Registers and memory take the data type and display type. An existing units ID is
    ''' deleted and cleared when the display type is no longer EngineeringUnit, and updated in place
    ''' when it still is. A new ID is created and inserted only when there was none and
    ''' EngineeringUnit is chosen. Port rows take the selected block and port instead.
    ''' </summary>
    Private Sub UpdateRow(row As DataRow)

        Dim iteme As ElementType = CType(row(AppTables.MonitorElements.EntryType), ElementType)
        Dim addr As Integer = 0
        Dim oldEngUnitsGuid As Guid
        Dim newEngUnitsGuid As Guid

        Select Case iteme

            Case ElementType.HoldingRegister, ElementType.Coil

                row(AppTables.MonitorElements.IODataType) = cboRegisterDatatype.SelectedValue

                row(AppTables.MonitorElements.NumberBaseType) = uiRegisterDisplayType.Tag

                If row(AppTables.MonitorElements.EngineeringUnitID) IsNot DBNull.Value Then

                    'get the original guid
                    oldEngUnitsGuid = CType(row(AppTables.MonitorElements.EngineeringUnitID), Guid)

                    If CType(uiRegisterDisplayType.Tag, NumberBaseType) <> NumberBaseType.EngineeringUnit Then
                        'Deletes old EngUnits before making the new row.
                        DeleteEngUnitsFromDB(oldEngUnitsGuid)
                        row(AppTables.MonitorElements.EngineeringUnitID) = DBNull.Value
                    Else
                        'update the old engunits
                        UpdateEngUnits(oldEngUnitsGuid)
                    End If


                ElseIf CType(uiRegisterDisplayType.Tag, NumberBaseType) = NumberBaseType.EngineeringUnit Then

                    'make a new guid
                    newEngUnitsGuid = Guid.NewGuid

                    'Insert the eng units into the database and row
                    InsertEngUnitsIntoDB(newEngUnitsGuid)
                    row(AppTables.MonitorElements.EngineeringUnitID) = newEngUnitsGuid

                End If

                ' 32-bit types take two registers and four bytes, with the byte order taken from
                ' the swap box. Other types keep what the row already holds, which for a new row
                ' is CreateNewLocationRow's defaults.
                If (Is32Bit(CType(cboRegisterDatatype.SelectedValue, IODataType))) Then
                    row(AppTables.MonitorElements.NumberOfRegisters) = 2
                    row(AppTables.MonitorElements.NumberOfBytes) = 4
                    row(AppTables.MonitorElements.ByteOrder) = Convert.ToInt32(uiSwapRegs.Checked)
                End If

            Case ElementType.Memory

                'START WORKAROUND
                Dim hexStart As Integer = 0
                ' Everything up to and including the first x or X is dropped and the rest is
                ' parsed as hex. So 0x1A gives 26, and 1A without a prefix also gives 26. Text
                ' that is not hex makes Integer.Parse throw.
                If Me.uiMemoryAddress.Text.Contains("x") Then
                    hexStart = Me.uiMemoryAddress.Text.IndexOf("x"c) + 1
                ElseIf Me.uiMemoryAddress.Text.Contains("X") Then
                    hexStart = Me.uiMemoryAddress.Text.IndexOf("X"c) + 1
                End If

                addr = Integer.Parse(Me.uiMemoryAddress.Text.Remove(0, hexStart), System.Globalization.NumberStyles.AllowHexSpecifier)
                'END WORKAROUND

                row(AppTables.MonitorElements.ElementName) = GetElementName(row)
                ' Stored as eight lower-case hex digits with no prefix, so 26 becomes 0000001a.
                row(AppTables.MonitorElements.StartAddress) = String.Format("{0:x8}", addr)
                row(AppTables.MonitorElements.IODataType) = cboMemoryDatatype.SelectedValue
                row(AppTables.MonitorElements.NumberBaseType) = uiMemoryDataType.Tag

                'Engineering Units
                If row(AppTables.MonitorElements.EngineeringUnitID) IsNot DBNull.Value Then

                    'get the original guid
                    oldEngUnitsGuid = CType(row(AppTables.MonitorElements.EngineeringUnitID), Guid)

                    If CType(uiMemoryDataType.Tag, NumberBaseType) <> NumberBaseType.EngineeringUnit Then
                        'Deletes old EngUnits before making the new row.
                        DeleteEngUnitsFromDB(oldEngUnitsGuid)
                        row(AppTables.MonitorElements.EngineeringUnitID) = DBNull.Value
                    Else
                        'update the old engunits
                        UpdateEngUnits(oldEngUnitsGuid)
                    End If


                ElseIf CType(uiMemoryDataType.Tag, NumberBaseType) = NumberBaseType.EngineeringUnit Then

                    'make a new guid
                    newEngUnitsGuid = Guid.NewGuid

                    'Inserting the eng units into the database and row
                    InsertEngUnitsIntoDB(newEngUnitsGuid)
                    row(AppTables.MonitorElements.EngineeringUnitID) = newEngUnitsGuid

                End If


                ' Only the byte count changes for 32-bit memory types; the register count is left
                ' as it is.
                If (Is32Bit(CType(cboMemoryDatatype.SelectedValue, IODataType))) Then

                    row(AppTables.MonitorElements.NumberOfBytes) = 4

                End If

            Case Else

                ' Port rows take their type from the selected port again, so choosing an output
                ' port in place of an input port while editing also changes EntryType.
                Dim blk As Block = TryCast(cboAddBlock.SelectedItem, Block)
                Dim dataPort As BlockIO = TryCast(cboAddInputOutput.SelectedItem, BlockIO)

                If (blk IsNot Nothing AndAlso dataPort IsNot Nothing) Then

                    row(AppTables.MonitorElements.ElementName) = GetElementName(row)

                    If (dataPort.Type = PortType.Output) Then

                        row(AppTables.MonitorElements.EntryType) = ElementType.Output

                    Else

                        row(AppTables.MonitorElements.EntryType) = ElementType.Input

                    End If

                    row(AppTables.MonitorElements.BlockNumber) = blk.BlockNumber
                    row(AppTables.MonitorElements.PortNumber) = dataPort.IONumber

                Else

                    MessageBox.Show(MLString.ml_string(1027, "Invalid block and/or port assignment."))

                End If

        End Select

    End Sub

    ''' <summary>
    ''' The swap option is shown only while the register data type is a 32-bit type.
    ''' </summary>
    Private Sub UpdateSwapBytesVisibility()
        Dim selDataType As IODataType = CType(cboRegisterDatatype.SelectedValue, IODataType)
        uiSwapRegs.Visible = Is32Bit(selDataType)
    End Sub

    Private Function GetElementName(row As DataRow) As String

        Dim elementName = uiName.Text

        Select Case CType(row(AppTables.MonitorElements.EntryType), ElementType)

            Case ElementType.Memory

                Dim exists As Boolean = False

                If (_isEditMode) Then

                    If (uiName.Text.Equals(String.Format("Memory {0}", CType(row(AppTables.MonitorElements.StartAddress), String).ToUpper))) Then
                        exists = True
                    End If

                Else

                    If (String.IsNullOrWhiteSpace(uiName.Text)) Then
                        exists = True
                    End If

                End If

                If (exists) Then

                    Dim addr As Integer = 0
                    Dim hexStart As Integer = 0

                    If uiMemoryAddress.Text.Contains("x") Then
                        hexStart = uiMemoryAddress.Text.IndexOf("x"c) + 1
                    ElseIf uiMemoryAddress.Text.Contains("X") Then
                        hexStart = uiMemoryAddress.Text.IndexOf("X"c) + 1
                    End If

                    addr = Integer.Parse(uiMemoryAddress.Text.Remove(0, hexStart), System.Globalization.NumberStyles.AllowHexSpecifier)

                    elementName = String.Format("Memory {0}", addr.ToString("X8"))

                End If

            Case ElementType.Input, ElementType.Output


                ' For ports in edit mode, the default is the name of the port stored in the row,
                ' looked up by block number, port number and EntryType. If uiName still equals it,
                ' the name of the newly selected port replaces it. In add mode uiName is kept as
                ' typed.
                If (_isEditMode) Then

                    Dim bln As Integer = CType(row(AppTables.MonitorElements.BlockNumber), Integer)
                    Dim pln As Integer = CType(row(AppTables.MonitorElements.PortNumber), Integer)
                    ' EntryType 1 is ElementType.Input; any other value is looked up as an output
                    ' port.
                    Dim dtype As PortType = If(CType(row(AppTables.MonitorElements.EntryType), Integer) = 1, PortType.Input, PortType.Output)
                    Dim pname As String = String.Empty
                    Dim blk As IBlock = _app.BlockList.GetBlock(bln)
                    Dim bio As IBlockIO

                    If (blk IsNot Nothing) Then

                        bio = blk.GetPort(pln, dtype)
                        If (bio IsNot Nothing) Then pname = bio.Name

                    End If

                    If (uiName.Text.Equals(pname)) Then

                        'The user did not overwrite this name with a custom one.
                        'Let's update it so it's correct and re-evaluate.
                        blk = TryCast(cboAddBlock.SelectedItem, Block)
                        elementName = TryCast(cboAddInputOutput.SelectedItem, BlockIO).Name

                    End If

                End If


        End Select


        Return elementName

    End Function

#End Region ' "Monitor Item Handling"

#Region "Handlers"

    ''' <summary>
    ''' Rebinding the ports whenever the block changes keeps cboAddInputOutput's DataSource a
    ''' BlockIO array for the selected block, and uiEdit depends on that right after it selects a
    ''' block.
    ''' </summary>
    Private Sub cboAddBlock_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboAddBlock.SelectedValueChanged
        Dim blk As Block = TryCast(cboAddBlock.SelectedItem, Block)

        If (blk IsNot Nothing) Then BindBlockPorts(blk)
    End Sub

    ''' <summary>
    ''' Either all-ports box disables the single-port combo. uiApply uses that Enabled state to
    ''' choose between adding one port and adding all of them.
    ''' </summary>
    Private Sub cbAllInputs_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllInputs.CheckedChanged
        cboAddInputOutput.Enabled = Not (cbAllInputs.Checked Or cbAllOutputs.Checked)
    End Sub

    Private Sub cbAllOutputs_CheckedChanged(sender As Object, e As EventArgs) Handles cbAllOutputs.CheckedChanged
        cboAddInputOutput.Enabled = Not (cbAllInputs.Checked Or cbAllOutputs.Checked)
    End Sub

    ''' <summary>
    ''' Removes the MonitorBL handler added in Initialize so notices no longer reach the disposed
    ''' control, then releases the units table and any running move timer.
    ''' </summary>
    Private Sub MonitorControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        RemoveHandler MonitorBL.MonitorChanged, AddressOf MonitorBL_MonitorChanged

        If (_engUnitsTable IsNot Nothing) Then

            _engUnitsTable.Dispose()
            _engUnitsTable = Nothing

        End If

        If Not (movTimer Is Nothing) Then

            RemoveHandler movTimer.Tick, AddressOf movTimer_Tick
            movTimer.Stop()
            movTimer.Dispose()
            movTimer = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Opens the panel in add mode. IsEnabled(True) may take the edit lock first, all three tabs
    ''' are enabled and the fields reset to defaults. Save and Cancel stay disabled until Apply or
    ''' the inner Cancel closes the panel.
    ''' </summary>
    Private Sub uiAdd_Click(sender As Object, e As EventArgs) Handles uiAdd.Click

        'If we are on a locked monitor we can't add an item.
        If (Not IsEnabled(True)) Then Exit Sub

        'Show the definition panel
        Me.uiDefinitionPnl.Visible = True
        Me.uiMonitorPanel.Enabled = False
        'Set add mode
        _isEditMode = False

        Me.uiRegisterTab.PageEnabled = True
        Me.uiPortTab.PageEnabled = True
        Me.uiMemoryTab.PageEnabled = True

        Me.uiTabControl.SelectedTabPage = uiRegisterTab
        Me.uiName.Text = String.Empty

        'Create an eng units Point
        _engUnits = New EngineeringUnits

        'Var port tab
        Me.cboAddBlock.Text = String.Empty
        Me.cboAddInputOutput.Text = String.Empty
        Me.cbAllInputs.Enabled = True
        Me.cbAllOutputs.Enabled = True
        Me.cbAllInputs.Checked = False
        Me.cbAllOutputs.Checked = False

        'Var reg tab
        uiRegisterDisplayType.Text = NumberBaseType.Decimal.ToString
        uiRegisterDisplayType.Tag = NumberBaseType.Decimal
        Me.uiRegisterCount.Visible = True
        Me.uiRegisterCount.Enabled = True
        Me.lblRegisterCount.Visible = True
        Me.uiRegisterType.Enabled = True
        Me.uiRegisterAddress.Enabled = True
        ' Switching to 1 and back to 0 makes the index change, so
        ' uiRegisterType_SelectedIndexChanged runs and applies the coil defaults even when the
        ' index was already 0.
        Me.uiRegisterType.SelectedIndex = 0 'Coil
        Me.uiRegisterType.SelectedIndex = 1 'Holding Register
        Me.uiRegisterType.SelectedIndex = 0 'Coil as a default

        If Not _app.ProductInfo.IsLegacyDevice Then

            Me.uiControllerNumber.Enabled = True
            Me.uiControllerNumber.SelectedIndex = 0

        End If


        'Var Memory Tab
        Me.uiMemoryAddress.Enabled = True
        ' Memory values default to hexadecimal display.
        Me.uiMemoryDataType.Text = NumberBaseType.Hexadecimal.ToString
        Me.uiMemoryDataType.Tag = NumberBaseType.Hexadecimal

        Me.uiSave.Enabled = False
        Me.uiCancel1.Enabled = False


    End Sub

    ''' <summary>
    ''' Opens the panel for the selected element, enabling only its matching tab and filling the
    ''' controls from the row. Any exception, such as no selection or a stored block or port that
    ''' First no longer finds, is logged and reported, and the lock is released.
    ''' </summary>
    Private Sub uiEdit_Click(sender As Object, e As EventArgs) Handles uiEdit.Click

        If (Not IsEnabled(True)) Then Exit Sub

        Dim display As NumberBaseType

        'Set Edit mode
        _isEditMode = True

        'Grab the DataRowView from the ListBox
        Try

            Me.uiRegisterTab.PageEnabled = False
            Me.uiPortTab.PageEnabled = False
            Me.uiMemoryTab.PageEnabled = False


            Dim monRow As DataRowView = TryCast(uiMonitorLocations.SelectedItem, DataRowView)


            'Choose which tab to show 
            Dim itemName As String = CType(monRow(AppTables.MonitorElements.ElementName), String)
            Dim monElemType As ElementType = CType(monRow(AppTables.MonitorElements.EntryType), ElementType)

            Me.uiName.Text = itemName

            Select Case monElemType

                Case ElementType.Input, ElementType.Output
                    Me.uiPortTab.PageEnabled = True
                    Me.uiTabControl.SelectedTabPage = uiPortTab

                    'Populate Block
                    Me.cboAddBlock.SelectedItem = (From b In CType(cboAddBlock.DataSource, IBlock())
                                       Where b.BlockNumber = CInt(monRow(AppTables.MonitorElements.BlockNumber))
                                       Select b).First

                    'Populate Ports
                    If monElemType = ElementType.Input Then

                        ' Inputs are matched as any port that is not an output, because one
                        ' block's inputs and outputs share the list and are told apart only by
                        ' Type.
                        Me.cboAddInputOutput.SelectedItem = (From b In CType(cboAddInputOutput.DataSource, BlockIO())
                                                            Where b.IONumber = CInt(monRow(AppTables.MonitorElements.PortNumber)) And _
                                                                  b.Type <> PortType.Output
                                                            Select b).First

                    Else

                        Me.cboAddInputOutput.SelectedItem = (From b In CType(cboAddInputOutput.DataSource, BlockIO())
                                                            Where b.IONumber = CInt(monRow(AppTables.MonitorElements.PortNumber)) And _
                                                                  b.Type = PortType.Output
                                                            Select b).First

                    End If

                    ' Bulk adding does not apply when one element is being edited.
                    Me.cbAllInputs.Enabled = False
                    Me.cbAllOutputs.Enabled = False
                    Me.cbAllInputs.Checked = False
                    Me.cbAllOutputs.Checked = False

                Case ElementType.Memory

                    Me.uiMemoryTab.PageEnabled = True
                    Me.uiTabControl.SelectedTabPage = uiMemoryTab

                    display = CType(monRow(AppTables.MonitorElements.NumberBaseType), NumberBaseType)

                    Me.cboMemoryDatatype.SelectedValue = CInt(monRow(AppTables.MonitorElements.IODataType))
                    Me.uiMemoryDataType.Text = display.ToString
                    Me.uiMemoryDataType.Tag = display

                    ' The stored address has no prefix, so 0x is added here; UpdateRow strips it
                    ' again when parsing.
                    Me.uiMemoryAddress.Text = "0x" & monRow(AppTables.MonitorElements.StartAddress).ToString
                    Me.uiMemoryAddress.Enabled = True

                    If monRow(AppTables.MonitorElements.EngineeringUnitID) IsNot DBNull.Value Then
                        _engUnits = ReadEngUnitsFromDB(CType(monRow(AppTables.MonitorElements.EngineeringUnitID), Guid))
                    Else
                        _engUnits = New EngineeringUnits
                    End If

                Case ElementType.HoldingRegister, ElementType.Coil

                    Me.uiRegisterTab.PageEnabled = True
                    Me.uiTabControl.SelectedTabPage = uiRegisterTab

                    ' The register type is set first because its change handler resets the
                    ' address, count, data type and display type. The lines below then restore
                    ' those values from the row.
                    If monElemType = ElementType.Coil Then

                        Me.uiRegisterType.SelectedIndex = 0

                    ElseIf monElemType = ElementType.HoldingRegister Then

                        Me.uiRegisterType.SelectedIndex = 1

                    End If

                    Me.uiRegisterType.Enabled = False

                    display = CType(monRow(AppTables.MonitorElements.NumberBaseType), NumberBaseType)

                    Me.cboRegisterDatatype.SelectedValue = CInt(monRow(AppTables.MonitorElements.IODataType))
                    Me.uiRegisterDisplayType.Text = display.ToString
                    Me.uiRegisterDisplayType.Tag = display

                    ' The element name goes into the address box, which is disabled in edit mode.
                    Me.uiRegisterAddress.Text = itemName
                    Me.uiRegisterAddress.Enabled = False

                    If monRow(AppTables.MonitorElements.EngineeringUnitID) IsNot DBNull.Value Then
                        _engUnits = ReadEngUnitsFromDB(CType(monRow(AppTables.MonitorElements.EngineeringUnitID), Guid))
                    Else
                        _engUnits = New EngineeringUnits
                    End If

                    Me.uiRegisterCount.Enabled = False
                    Me.uiRegisterCount.Text = monRow(AppTables.MonitorElements.NumberOfRegisters).ToString

                    If Not _app.ProductInfo.IsLegacyDevice Then

                        Me.uiControllerNumber.Enabled = False

                        ' ControllerID 1 selects controller 1; any other value selects controller 2.
                        If CInt(monRow(AppTables.MonitorElements.ControllerId)) = 1 Then

                            Me.uiControllerNumber.SelectedIndex = 0

                        Else

                            Me.uiControllerNumber.SelectedIndex = 1

                        End If

                    End If

                    ' ByteOrder holds 0 or 1 from the swap box; UpdateRow writes it back only for
                    ' 32-bit types.
                    Me.uiSwapRegs.Checked = CType(Convert.ToBoolean(monRow(AppTables.MonitorElements.ByteOrder)), Boolean)
                    UpdateSwapBytesVisibility()

            End Select

            'Show the definition panel
            Me.uiDefinitionPnl.Visible = True
            Me.uiMonitorPanel.Enabled = False

        Catch ex As Exception

            log.Error(ex)

            Dim msgId As String = "Failed to load item."
            Dim msg As String = MLString.ml_string(1028, msgId)

            CustomMessageBoxController.ShowMessage(_owner, msg, "", "BESTCOMS™Pro Message", _
                MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)

            ' The panel is not opened, so the lock that IsEnabled may have taken is released.
            ClearEditLock()

        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected element without opening the panel, deleting its engineering-units row
    ''' too if it has one. Delete marks a loaded row Deleted, which GetMaxEntryIndex skips; a row
    ''' added since loading is removed outright. UpdateButtonVisibility re-enables Remove when
    ''' elements remain.
    ''' </summary>
    Private Sub uiRemove_Click(sender As Object, e As EventArgs) Handles uiRemove.Click

        If (Not IsEnabled(False)) Then Exit Sub

        Me.uiRemove.Enabled = False

        'ProgressStuff
        Me.Cursor = Cursors.WaitCursor

        'Hide the definition panel
        Me.uiDefinitionPnl.Visible = False

        'Get the monitor row
        Dim definitionRow As DataRow = TryCast(uiMonitorLocations.SelectedItem, DataRowView).Row

        If definitionRow(AppTables.MonitorElements.EngineeringUnitID) IsNot DBNull.Value Then

            DeleteEngUnitsFromDB(CType(definitionRow(AppTables.MonitorElements.EngineeringUnitID), Guid))

        End If

        definitionRow.Delete()

        OnMonitorChanged()

        UpdateButtonVisibility()

        'ProgressStuff
        Me.Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Saving is left to the owner's SaveMonitor handler; PerformDBUpdate is the public call that
    ''' writes the tables.
    ''' </summary>
    Private Sub uiSave_Click(sender As Object, e As EventArgs) Handles uiSave.Click

        OnSaveMonitor()

    End Sub

    Private Sub uiCancel1_Click(sender As Object, e As EventArgs) Handles uiCancel1.Click

        OnCancelUpdates()

    End Sub

    ''' <summary>
    ''' Applies the panel. In edit mode the selected row is renamed and updated. In add mode the
    ''' open tab decides: tab 0 adds coils or holding registers, tab 1 adds one port or all inputs
    ''' and/or outputs of a block, and tab 2 adds one memory address. Afterwards the lock is
    ''' released, the panel closes and MonitorChanged is raised.
    ''' </summary>
    Private Sub uiApply_Click(sender As Object, e As EventArgs) Handles uiApply.Click

        Dim definitionRow As DataRow = Nothing
        Dim itype As ElementType = ElementType.Unknown
        Dim blk As Block
        Dim dataPort As BlockIO

        If (_isEditMode) Then

            definitionRow = CType(uiMonitorLocations.SelectedItem, DataRowView).Row
            ' For register rows this is the only naming step, because UpdateRow's register branch
            ' leaves the name alone.
            definitionRow(AppTables.MonitorElements.ElementName) = GetElementName(definitionRow)
            UpdateRow(definitionRow)

        Else

            'Create a new monitor data row
            Select Case uiTabControl.SelectedTabPageIndex

                Case 0 'register tab
                    If uiRegisterType.SelectedIndex = 0 Then
                        itype = ElementType.Coil
                    Else
                        itype = ElementType.HoldingRegister
                    End If

                    Dim selDataType As IODataType = CType(cboRegisterDatatype.SelectedValue, IODataType)
                    Dim is32BitType As Boolean = Me.Is32Bit(selDataType)

                    Dim step_count As Integer = 1
                    If (is32BitType) Then step_count = 2

                    ' The count and the 1-based start address come from text boxes, and CInt
                    ' throws on non-numeric text. The address is stored 0-based.
                    Dim iteration_count As Integer = CInt(uiRegisterCount.Text)

                    Dim current_address As Integer = CInt(uiRegisterAddress.Text) - 1
                    Dim final_address As Integer = iteration_count - 1 ' + 1 zero-index, - 1 'X registers'

                    'In continuous read mode, some drivers will add 1 to all by the final memory area
                    ' A reference will be helpful, List A would be Input Status and Coils...
                    ' ' http://www.simplymodbus.ca/FC01.htm

                    'for each of the register increments
                    For index As Integer = 0 To final_address Step step_count

                        ' One row is made per register, stepping by two for 32-bit types. Start 1
                        ' with count 4 gives rows at stored addresses 00000000 and 00000002, named
                        ' H Reg 1 - 2 and H Reg 3 - 4, and an odd count such as 3 still gives
                        ' those two rows. With step 1, start 1 and count 32 give Coil 1 to Coil
                        ' 32.
                        definitionRow = CreateNewLocationRow(itype)
                        definitionRow(AppTables.MonitorElements.StartAddress) = String.Format("{0:x8}", current_address)

                        If String.IsNullOrEmpty(uiName.Text) Then
                            If uiRegisterType.SelectedIndex = 0 Then
                                definitionRow(AppTables.MonitorElements.ElementName) = "Coil " & (current_address + 1).ToString
                            Else
                                Dim startAddress As String = (current_address + 1).ToString
                                If (is32BitType) Then startAddress = String.Format("{0} - {1}", startAddress, current_address + 2)
                                definitionRow(AppTables.MonitorElements.ElementName) = "H Reg " & startAddress
                            End If
                        Else
                            ' A typed name is given unchanged to every row of the batch.
                            definitionRow(AppTables.MonitorElements.ElementName) = Me.uiName.Text
                        End If

                        ' The controller selector is hidden on legacy devices (see Initialize).
                        ' Those rows get ControllerID 0 and no controller suffix.
                        If uiControllerNumber.Visible Then

                            If Me.uiControllerNumber.SelectedIndex = 0 Then
                                definitionRow(AppTables.MonitorElements.ControllerId) = ControllerID.Controller1
                                definitionRow(AppTables.MonitorElements.ElementName) = String.Format("{0} (Ctrlr 1)", definitionRow(AppTables.MonitorElements.ElementName))
                            Else
                                definitionRow(AppTables.MonitorElements.ControllerId) = ControllerID.Controller2
                                definitionRow(AppTables.MonitorElements.ElementName) = String.Format("{0} (Ctrlr 2)", definitionRow(AppTables.MonitorElements.ElementName))
                            End If

                        Else

                            definitionRow(AppTables.MonitorElements.ControllerId) = 0

                        End If

                        ' UpdateRow then sets the data type, display type, engineering units and
                        ' 32-bit sizes for each row. Each row shown as EngineeringUnit gets its
                        ' own units ID.
                        UpdateRow(definitionRow)
                        current_address += step_count

                    Next

                    Exit Select

                Case 1 'ports tab

                    ' An enabled port combo means neither all-ports box is checked, so a single
                    ' port is added.
                    If (Me.cboAddInputOutput.Enabled) Then

                        blk = TryCast(cboAddBlock.SelectedItem, Block)
                        dataPort = TryCast(cboAddInputOutput.SelectedItem, BlockIO)

                        If (blk Is Nothing OrElse dataPort Is Nothing) Then

                            ' Returns with the panel still open, skipping Apply's closing steps.
                            Exit Sub

                        Else

                            ' The value passed here is ElementType.Unknown; EntryType is
                            ' overwritten below from the port's type.
                            definitionRow = CreateNewLocationRow(itype)
                            definitionRow(AppTables.MonitorElements.BlockNumber) = blk.BlockNumber

                            definitionRow(AppTables.MonitorElements.PortNumber) = dataPort.IONumber

                            If (dataPort.Type = PortType.Output) Then
                                definitionRow(AppTables.MonitorElements.EntryType) = ElementType.Output
                            Else
                                definitionRow(AppTables.MonitorElements.EntryType) = ElementType.Input
                            End If

                            If String.IsNullOrEmpty(uiName.Text) Then
                                definitionRow(AppTables.MonitorElements.ElementName) = dataPort.Name
                            Else
                                definitionRow(AppTables.MonitorElements.ElementName) = uiName.Text
                            End If

                        End If

                    Else

                        blk = TryCast(cboAddBlock.SelectedItem, Block)
                        If (blk Is Nothing) Then Exit Sub


                        ' Bulk rows get each port's own name and skip UpdateRow. With both boxes
                        ' checked, the inputs are added and then the outputs.
                        If cbAllInputs.Checked Then

                            For Each p As BlockInput In blk.get_InputList(True)

                                definitionRow = CreateNewLocationRow(ElementType.Input)

                                definitionRow(AppTables.MonitorElements.BlockNumber) = blk.BlockNumber

                                definitionRow(AppTables.MonitorElements.PortNumber) = p.IONumber

                                definitionRow(AppTables.MonitorElements.ElementName) = p.Name

                            Next

                        End If

                        If cbAllOutputs.Checked Then

                            For Each p As BlockOutput In blk.OutputList

                                definitionRow = CreateNewLocationRow(ElementType.Output)

                                definitionRow(AppTables.MonitorElements.BlockNumber) = blk.BlockNumber

                                definitionRow(AppTables.MonitorElements.PortNumber) = p.IONumber

                                definitionRow(AppTables.MonitorElements.ElementName) = p.Name

                            Next

                        End If

                    End If

                    Exit Select

                Case 2 'Memory tab

                    itype = ElementType.Memory
                    definitionRow = CreateNewLocationRow(itype)

                    ' UpdateRow parses the memory address and names the row that
                    ' CreateNewLocationRow has already appended.
                    UpdateRow(definitionRow)

            End Select


        End If

        ' Every path that reaches here, edit mode included, releases the lock that IsEnabled(True)
        ' may have taken.
        ClearEditLock()
        UpdateButtonVisibility()

        'Finally hide the definition panel
        uiMonitorPanel.Enabled = True
        uiDefinitionPnl.Visible = False
        uiSave.Enabled = True
        uiCancel1.Enabled = True

        ' Raised after the panel closes; OnMonitorChanged also sorts the table unless autosave is
        ' on.
        OnMonitorChanged()

    End Sub

    ''' <summary>
    ''' Closes the panel and discards its inputs; rows already in the table are untouched and the
    ''' lock is released.
    ''' </summary>
    Private Sub uiCancel2_Click(sender As Object, e As EventArgs) Handles uiCancel2.Click
        ClearEditLock()

        uiDefinitionPnl.Visible = False
        uiMonitorPanel.Enabled = True
        uiSave.Enabled = True
        uiCancel1.Enabled = True

    End Sub

    ''' <summary>
    ''' Shared by both display-type buttons: the sender's name picks the text box whose Tag holds
    ''' the current NumberBaseType. The dialog receives that type and _engUnits. On OK, the chosen
    ''' default display is stored in the box, and UpdateRow later reads it to decide whether
    ''' engineering units are kept.
    ''' </summary>
    Private Sub uiDisplayTypeSelect_Click(sender As Object, e As EventArgs) Handles uiMemoryDisplayTypeSelect.Click, _
                                                                                    uiRegisterDisplayTypeSelect.Click

        If (Not (sender Is Nothing)) Then
            If (TypeOf (sender) Is Button) Then

                Dim dest As TextBox = Nothing

                If DirectCast(sender, System.Windows.Forms.Button).Name.Equals(uiMemoryDisplayTypeSelect.Name, StringComparison.Ordinal) Then

                    dest = uiMemoryDataType

                ElseIf DirectCast(sender, System.Windows.Forms.Button).Name.Equals(uiRegisterDisplayTypeSelect.Name, StringComparison.Ordinal) Then

                    dest = uiRegisterDisplayType

                End If

                If (Not dest Is Nothing) Then

                    Using edf As New EngineeringUnitsDialog

                        Dim display As NumberBaseType

                        display = CType(CType(dest.Tag, Short), NumberBaseType)

                        If edf.ShowDialog(_app, display, _engUnits, True) = DialogResult.OK Then
                            dest.Tag = edf.DefaultDisplay
                            dest.Text = edf.DefaultDisplay.ToString
                        End If

                    End Using

                End If

            End If
        End If

    End Sub

    Private Sub uiMonitorTitle_Validating(ByVal sender As Object, _
            ByVal e As CancelEventArgs) Handles uiMonitorTitle.Validating

        ' Blank titles are rejected only while the box is visible. Cancelling the event keeps
        ' focus on the box, and uiErr marks it until a valid title clears the mark.
        If (uiMonitorTitle.Visible AndAlso String.IsNullOrEmpty(uiMonitorTitle.EditValue.ToString)) Then

            uiErr.SetError(uiMonitorTitle, MLString.ml_string(1029, "Monitor Title cannot be blank"))
            e.Cancel = True

        Else

            uiErr.SetError(uiMonitorTitle, String.Empty)

        End If

    End Sub

    ''' <summary>
    ''' Applies per-type defaults, with start 1 and count 32 for both types. Coils get decimal
    ''' display and data type 0, and their data type and display-type controls are hidden. Holding
    ''' registers get unsigned integer display with those controls shown.
    ''' </summary>
    Private Sub uiRegisterType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiRegisterType.SelectedIndexChanged
        Select Case uiRegisterType.SelectedIndex

            Case 0 ' Coil
                lblAddress.Text = MLString.ml_string(1030, "Start Coil:")
                lblRegisterCount.Text = MLString.ml_string(1031, "Number of Coils:")
                uiRegisterDisplayType.Tag = NumberBaseType.Decimal
                uiRegisterDisplayType.Text = NumberBaseType.Decimal.ToString
                uiRegisterAddress.EditValue = 1
                uiRegisterCount.EditValue = 32
                cboRegisterDatatype.SelectedValue = Convert.ToInt32(CType(0, Short))
                cboRegisterDatatype.Enabled = False
                cboRegisterDatatype.Visible = False
                uiRegisterDataTypeLabel.Visible = False
                uiRegisterDisplayTypeSelect.Enabled = False
                uiRegisterDisplayTypeSelect.Visible = False

            Case 1 ' Holding Register
                lblAddress.Text = MLString.ml_string(1032, "Start Register:")
                lblRegisterCount.Text = MLString.ml_string(485, "Number of Registers:")
                uiRegisterDisplayType.Tag = NumberBaseType.UnsignedInteger
                uiRegisterDisplayType.Text = NumberBaseType.UnsignedInteger.ToString
                uiRegisterAddress.EditValue = 1
                uiRegisterCount.EditValue = 32
                cboRegisterDatatype.SelectedValue = Convert.ToInt32(CType(3, Short)) ' FLOAT
                cboRegisterDatatype.Enabled = True
                cboRegisterDatatype.Visible = True
                uiRegisterDataTypeLabel.Visible = True
                uiRegisterDisplayTypeSelect.Enabled = True
                uiRegisterDisplayTypeSelect.Visible = True

        End Select

        ' Runs after the data type may have changed, so the swap box follows it.
        UpdateSwapBytesVisibility()
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user choices, so code that sets the data type calls
    ''' UpdateSwapBytesVisibility itself.
    ''' </summary>
    Private Sub cboRegisterDatatype_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboRegisterDatatype.SelectionChangeCommitted
        UpdateSwapBytesVisibility()
    End Sub

    ''' <summary>
    ''' Adds a units row with the given ID holding _engUnits' values, with ScaleFactor going to the
    ''' Multiplier column. Rows.Add throws if the ID is already a key in the table, so this is used
    ''' only for new IDs or after Find missed.
    ''' </summary>
    Private Sub InsertEngUnitsIntoDB(engUnitID As Guid)

        'create a row for the table
        Dim engUnitRow As DataRow = _engUnitsTable.NewRow

        'add all the stuff to the row
        engUnitRow(AppTables.EngineeringUnits.EngineeringUnitID) = engUnitID
        engUnitRow(AppTables.EngineeringUnits.Offset) = _engUnits.Offset
        engUnitRow(AppTables.EngineeringUnits.Precision) = _engUnits.Precision
        engUnitRow(AppTables.EngineeringUnits.Multiplier) = _engUnits.ScaleFactor
        engUnitRow(AppTables.EngineeringUnits.Units) = _engUnits.StringUnits

        'add the row to the table
        _engUnitsTable.Rows.Add(engUnitRow)

    End Sub

    ''' <summary>
    ''' Overwrites the row found by ID with _engUnits, or inserts one when the ID is missing, so the
    ''' element still ends up with a units row. Rows.Find searches the table's primary key, which
    ''' here is the units ID.
    ''' </summary>
    Private Sub UpdateEngUnits(engUnitID As Guid)
        Dim engUnitsRow As DataRow

        engUnitsRow = _engUnitsTable.Rows.Find(engUnitID)

        If (engUnitsRow IsNot Nothing) Then

            engUnitsRow(AppTables.EngineeringUnits.Offset) = _engUnits.Offset
            engUnitsRow(AppTables.EngineeringUnits.Precision) = _engUnits.Precision
            engUnitsRow(AppTables.EngineeringUnits.Multiplier) = _engUnits.ScaleFactor
            engUnitsRow(AppTables.EngineeringUnits.Units) = _engUnits.StringUnits

        Else
            'add the row to the table
            InsertEngUnitsIntoDB(engUnitID)

        End If
    End Sub


    ''' <summary>
    ''' Marks the units row Deleted for the later write; an ID not in the table is ignored.
    ''' </summary>
    Private Sub DeleteEngUnitsFromDB(engUnitID As Guid)
        Dim engUnitsRow As DataRow
        engUnitsRow = _engUnitsTable.Rows.Find(engUnitID)

        If (engUnitsRow IsNot Nothing) Then engUnitsRow.Delete()
    End Sub

    ''' <summary>
    ''' When the ID is not in the table, a new EngineeringUnits with its default values is returned.
    ''' </summary>
    Private Function ReadEngUnitsFromDB(engUnitID As Guid) As EngineeringUnits

        Dim engUnits As New EngineeringUnits
        Dim engUnitsRow As DataRow

        engUnitsRow = _engUnitsTable.Rows.Find(engUnitID)

        If (engUnitsRow IsNot Nothing) Then

            engUnits.Offset = CType(engUnitsRow(AppTables.EngineeringUnits.Offset), Integer)

            engUnits.Precision = CType(engUnitsRow(AppTables.EngineeringUnits.Precision), Byte)

            engUnits.ScaleFactor = CType(engUnitsRow(AppTables.EngineeringUnits.Multiplier), Single)

            engUnits.StringUnits = engUnitsRow(AppTables.EngineeringUnits.Units).ToString

        End If

        Return engUnits

    End Function

    ''' <summary>
    ''' Acts only on notices for this monitor. A deleted monitor empties the list, a view update
    ''' refreshes the title, an element update reloads unless this control caused it, and lock
    ''' changes refresh the buttons. _changedByMe is reset after any matching notice, so only the
    ''' first notice after a local change is skipped.
    ''' </summary>
    Private Sub MonitorBL_MonitorChanged(sender As Object, e As MonitorDataEventArgs)

        If (Not String.IsNullOrEmpty(e.MonitorID)) Then

            If (e.MonitorID.Equals(_monitorID)) Then

                Select Case e.ReasonForChange

                    Case MonitorDataEventArgs.ChangeReason.MonitorDeleted

                        uiMonitorLocations.DataSource = Nothing
                        ' The DataSource is dropped first because Items cannot be cleared while
                        ' the list is bound.
                        uiMonitorLocations.Items.Clear()

                    Case MonitorDataEventArgs.ChangeReason.UpdateMonitorView

                        Me.uiMonitorTitle.Text = MonitorBL.MonitorViews.GetMonitorName(_monitorID)

                    Case MonitorDataEventArgs.ChangeReason.UpdateMonitorElements

                        If (Not _changedByMe) Then

                            LoadMonitor(_monitorID)

                        End If

                    Case MonitorDataEventArgs.ChangeReason.MonitorViewLocked, MonitorDataEventArgs.ChangeReason.MonitorViewUnlocked

                        UpdateButtonVisibility()

                End Select

                _changedByMe = False

            End If

        End If

    End Sub


#Region "Moving"

    ''' <summary>
    ''' Pressing a move button moves the item once at once and then repeats every 250 ms through
    ''' movTimer until the button is released.
    ''' </summary>
    Private Sub btnMoveDown_MouseDown(sender As Object, e As MouseEventArgs) Handles btnMoveDown.MouseDown

        If (Not IsEnabled(False)) Then Exit Sub

        MoveSelectedItemOnMouseDown(MoveDirection.Down)

    End Sub

    ''' <summary>
    ''' Releasing either button stops and disposes the timer and raises MonitorChanged once for the
    ''' whole run of moves.
    ''' </summary>
    Private Sub btnMoveUpDown_MouseUp(sender As Object, e As MouseEventArgs) Handles btnMoveDown.MouseUp, _
                                                                                     btnMoveUp.MouseUp

        If ( Not movTimer Is Nothing) Then

            movTimer.Stop()

            RemoveHandler movTimer.Tick, AddressOf movTimer_Tick
            movTimer.Dispose()
            movTimer = Nothing

        End If

        Me.OnMonitorChanged()

    End Sub

    Private Sub btnMoveUp_MouseDown(sender As Object, e As MouseEventArgs) Handles btnMoveUp.MouseDown

        If (Not IsEnabled(False)) Then Exit Sub

        MoveSelectedItemOnMouseDown(MoveDirection.Up)


    End Sub

    ''' <summary>
    ''' Direction of the held button, read by each timer tick.
    ''' </summary>
    Private _movDirection As MoveDirection = MoveDirection.Down

    ''' <summary>
    ''' The timer is created and hooked on the first press and reused while it exists; MouseUp and
    ''' Disposed tear it down.
    ''' </summary>
    Private Sub MoveSelectedItemOnMouseDown(direction As MoveDirection)

        If ( movTimer Is Nothing ) Then

            movTimer = New Timer()
            movTimer.Interval = 250

            AddHandler movTimer.Tick, AddressOf movTimer_Tick

        End If

        _movDirection = direction

        MoveItem(_movDirection)

        movTimer.Start()

    End Sub

    ''' <summary>
    ''' Repeat timer for a held move button, Nothing when no button is held.
    ''' </summary>
    Private movTimer As Timer

    Private Sub movTimer_Tick(sender As Object, e As EventArgs)
        MoveItem(_movDirection)
    End Sub

    ''' <summary>
    ''' Swaps the selected element with its neighbour by exchanging EntryIndex values taken from
    ''' their list positions. It then sorts the table's default view by EntryIndex so the list shows
    ''' the new order. At the first or last position, moving outward does nothing. Example: moving
    ''' the item at position 2 down gives it EntryIndex 3 and the item at position 3 EntryIndex 2.
    ''' </summary>
    Private Sub MoveItem(direction As MoveDirection)

        Dim monitorTbl As DataTable = TryCast(uiMonitorLocations.DataSource, DataTable)

        If (monitorTbl IsNot Nothing) Then

            Dim monRow As DataRow = TryCast(uiMonitorLocations.SelectedItem, DataRowView).Row

            If (monRow IsNot Nothing) Then


                Dim indexInControl As Integer = uiMonitorLocations.SelectedIndex
                Dim indexOffset As Integer = 0
                Dim newIndexInControl As Integer
                Dim otherRow As DataRow

                Select Case direction

                    Case MoveDirection.Down

                        If (indexInControl < uiMonitorLocations.Items.Count - 1) Then

                            indexOffset = 1

                        End If

                    Case MoveDirection.Up

                        If (indexInControl > 0) Then

                            indexOffset = -1

                        End If

                End Select

                If (indexOffset <> 0) Then

                    newIndexInControl = indexInControl + indexOffset
                    otherRow = TryCast(uiMonitorLocations.Items(newIndexInControl), DataRowView).Row

                    If (otherRow IsNot Nothing) Then

                        ' The list positions become the stored indexes, so after a move the two
                        ' swapped rows hold their 0-based positions as EntryIndex.
                        otherRow(AppTables.MonitorElements.EntryIndex) = indexInControl
                        monRow(AppTables.MonitorElements.EntryIndex) = newIndexInControl

                    End If

                    monitorTbl.DefaultView.Sort = AppTables.MonitorElements.EntryIndex.ToString()

                End If

            End If

        End If

    End Sub

#End Region ' "Moving"

#End Region ' "Handlers"

#Region "Events"

    ''' <summary>
    ''' Raised after each local change to the element list.
    ''' </summary>
    Friend Event MonitorChanged(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised by the save button; the control itself writes nothing to MonitorBL.
    ''' </summary>
    Friend Event SaveMonitor(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised by the outer cancel button after the monitor ID has been cleared.
    ''' </summary>
    Friend Event CancelEdits(sender As Object, e As EventArgs)

#End Region '"Events"

End Class
