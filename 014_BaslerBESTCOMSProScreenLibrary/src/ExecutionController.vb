Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities


Public Class ExecutionController
    Inherits BaseDataController
    Implements IFindController
    Implements IDisposable

    Private Const EXE_TIME_TABLE As String = "TASKEXE TIME"
    Private NON_EDITABLE_COLOR As Color = Color.LightGray

#Region " Private Members "

    Private _app As IApplication
    Private _deviceApp As IDeviceApp
    Private _view As ExecutionView
    Private _configurationType As ConfigType
    Private _referencedConfigType As ConfigType
    Private _mainTable As New DataTable ' the table that will hold the Blocks
    Private _configTable As New DataTable ' the table that will hold the Configuration information for the selected Block
    Private _exeViewUtils As ExeViewUtils ' this handles the View specific functionality
    Private _securityLevel As Integer
    Private disposedValue As Boolean = False        ' To detect redundant calls
    Private _boldFont As System.Drawing.Font ' bold font shared by changed slot cells

#End Region

#Region " Loading and Unloading Methods "

    ''' <summary>
    ''' This is called before the screen is created (when the BaseApplication's Create view is called).
    ''' This is necessary for modules and screen that are attached to the Main display (not embeded)
    ''' and exist in memory also (ProtectionEvents.)
    ''' </summary>
    ''' <param name="app"></param>
    ''' <param name="viewname"></param>
    ''' <param name="viewnamesuffix"></param>
    ''' <param name="viewText"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub PreInitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)

        _app = app
        ' Only device applications are supported. Any other IApplication throws before any field
        ' except _app is set.
        If TypeOf app Is IDeviceApp = False Then
            Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
        Else
            _deviceApp = CType(app, IDeviceApp)
        End If

        _securityLevel = _app.SecurityLevel ' get the current Security Level

        'BST-1033 Check viewnamesuffix instead of viewname.
        Select Case viewnamesuffix
            Case "Flsh"
                _configurationType = ConfigType.Flash
            Case "RAM"
                _configurationType = ConfigType.Running
            Case "File"
                _configurationType = ConfigType.Settings
            ' An unknown suffix is logged, not thrown. The screen continues with configuration
            ' type -1, which matches no case elsewhere.
            Case Else
                _configurationType = ConfigType.NA
                _app.AddEventToEventQueue(String.Format("Unknown Configuration Type - {0}", viewnamesuffix))
        End Select

        MyBase.PreInitializeController(app, viewname, viewnamesuffix, viewText)

    End Sub

    ''' <summary>
    ''' This class was the base UIController Class, now changed to a BaseController for all screens 
    '''  with the exception of the Main screen.
    ''' </summary>
    ''' <param name="app"></param>
    ''' <param name="viewname"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _view = CType(MyBase.View, ExecutionView)

        'BST-1516 Get the value and pass it down so everything is in synch instead of defaulting it. 
        _referencedConfigType = _view.GetReferencedConfigType()

        ChangeDataGridViewHeader(_referencedConfigType)

        InitializeGrid()
    End Sub

    ''' <summary>
    ''' Child can override this to take actions prior to final unload.  
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Destroy()
        ' The view form is closed before the base controller unloads.
        CType(_view, Form).Close()

        MyBase.Destroy()
    End Sub

    ''' <summary>
    '''  Create all column types (all are strings for now because that is what is supported by display (column) and edit (cell) repositories.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeGrid()

        Dim _dataSet As New DataSet


        For Each mainColumn As MainColumns In [Enum].GetValues(GetType(MainColumns))
            ' Handle the Setting the right edit box for the Slot Number.  This controls the sort. (MainColumns.SortOrder determines the sort order.)
            If mainColumn = MainColumns.SortOrder Then
                ' SortOrder is typed Int32 so rows sort numerically, with 10 after 9 and not after
                ' 1. All other columns stay strings.
                _mainTable.Columns.Add(GetColumnHeaderText(mainColumn.ToString), Type.GetType("System.Int32"))
            Else
                _mainTable.Columns.Add(GetColumnHeaderText(mainColumn.ToString))
            End If

        Next

        For Each configColumn As ConfigGridColumns In [Enum].GetValues(GetType(ConfigGridColumns))
            _configTable.Columns.Add(GetColumnHeaderText(configColumn.ToString))
        Next

        ' Tables are filled before they are added to the DataSet and bound, so the first bind
        ' already shows data.
        RefreshMainTableData(False)

        _dataSet.Tables.Add(_mainTable)
        _dataSet.Tables.Add(_configTable)

        _view.BindData(_dataSet)
        _view.HideColumnFromUsers(MainColumns.Editable)
        _view.SetDataGridViewSortOrder(MainColumns.SortOrder, MainColumns.Block_Name)
        _view.AdjustDataGridColumnWidths()
        _view.SetReferencedConfigType(_referencedConfigType)
        _view.SyncModifiedByWithCheckbox() 'sync up the grid view with the block stratagy based on whether we are modified by something else
    End Sub

#End Region

#Region " Properties "

    Friend ReadOnly Property ExeViewUtils As ExeViewUtils
        Get
            ' Created on first use from the device app and then reused.
            If _exeViewUtils Is Nothing Then
                _exeViewUtils = _deviceApp.GetExecutionViewUtils()
            End If
            Return _exeViewUtils
        End Get
    End Property

    ''' <summary>
    ''' Set in the PreInitializeController method based on the view name suffix and is read-only.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property ConfigurationType As ConfigType
        Get
            Return _configurationType
        End Get
    End Property

    ''' <summary>
    ''' ReferenceConfigType can be set by outsiders.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ReferencedConfigType() As ConfigType
        Get
            Return _referencedConfigType
        End Get
        Set(ByVal value As ConfigType)
            _referencedConfigType = value
            ' The header text names the reference configuration, so it is rebuilt on every change.
            ChangeDataGridViewHeader(value)
        End Set
    End Property

    Friend ReadOnly Property SecurityLevel As Integer
        Get
            Return _securityLevel
        End Get
    End Property

#End Region

#Region " Friend Methods "

    ''' <summary>
    ''' Given a BlockName it will return the block object
    ''' </summary>
    ''' <param name="blcokName"></param>
    ''' <returns>IBlock</returns>
    ''' <remarks></remarks>
    Friend Function GetBlock(ByVal blcokName As String) As IBlock
        Dim foundBlock As IBlock
        ' A null or empty name returns Nothing without a block list lookup.
        If String.IsNullOrEmpty(blcokName) Then
            foundBlock = Nothing
        Else
            foundBlock = _app.BlockList.GetBlock(blcokName)
        End If

        Return foundBlock

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="item"></param>
    ''' <returns></returns>
    ''' <remarks>[BST-964] Changed spaces to underscores so underscore needs to be replaced just so the text has 
    '''     the space; this is because enum members cannot have a space in between them.</remarks>
    Friend Function GetColumnHeaderText(ByVal item As String) As String
        ' Enum names use underscores where the header needs a space. "Block_Name" becomes "Block
        ' Name" unless a case below replaces it.
        Dim columnHeaderText As String = Replace(item.ToString(), "_", " ")

        ' The match is on the member name as a string. ConfigGridColumns.Mod_By and its Slot
        ' members have the same names as the MainColumns members, so they get the same headers.
        Select Case item
            Case MainColumns.SortOrder.ToString()
                columnHeaderText = MLString.ml_string(1292, "Order")
                ' Show full text column header for Block Name, Slot1...Slot16, Modified By
            Case MainColumns.Block_Name.ToString()
                columnHeaderText = MLString.ml_string(1141, "Block Name")
            ' Slot headers are bare numbers because SetFontColor finds slot columns with IsNumeric
            ' and turns the header into a bit index.
            Case MainColumns.Slot1.ToString()
                columnHeaderText = "1"
            Case MainColumns.Slot2.ToString()
                columnHeaderText = "2"
            Case MainColumns.Slot3.ToString()
                columnHeaderText = "3"
            Case MainColumns.Slot4.ToString()
                columnHeaderText = "4"
            Case MainColumns.Slot5.ToString()
                columnHeaderText = "5"
            Case MainColumns.Slot6.ToString()
                columnHeaderText = "6"
            Case MainColumns.Slot7.ToString()
                columnHeaderText = "7"
            Case MainColumns.Slot8.ToString()
                columnHeaderText = "8"
            Case MainColumns.Slot9.ToString()
                columnHeaderText = "9"
            Case MainColumns.Slot10.ToString()
                columnHeaderText = "10"
            Case MainColumns.Slot11.ToString()
                columnHeaderText = "11"
            Case MainColumns.Slot12.ToString()
                columnHeaderText = "12"
            Case MainColumns.Slot13.ToString()
                columnHeaderText = "13"
            Case MainColumns.Slot14.ToString()
                columnHeaderText = "14"
            Case MainColumns.Slot15.ToString()
                columnHeaderText = "15"
            Case MainColumns.Slot16.ToString()
                columnHeaderText = "16"
            Case MainColumns.Mod_By.ToString()
                columnHeaderText = MLString.ml_string(1293, "Mod. By")
            Case ConfigGridColumns.Configuration.ToString()
                columnHeaderText = MLString.ml_string(1294, "Configuration")
        End Select

        Return columnHeaderText
    End Function

    ''' <summary>
    ''' The system calls this whenever a row is selected, whether it be directly clicking on the grid or arrowing through it.
    ''' </summary>
    ''' <param name="rowHandle"></param>
    ''' <param name="columnHeaderText"></param>
    ''' <remarks></remarks>
    Friend Sub ItemSelected(ByVal rowHandle As Integer, ByVal columnHeaderText As String)
        ' The config panel is cleared for negative row handles and for the RAM view's Execution
        ' Time row. Neither row maps to a block.
        If (_configurationType = ConfigType.Running AndAlso rowHandle = 0) Or rowHandle < 0 Then
            RefreshConfigTableData(Nothing)
        Else
            Dim selectedBlock As IBlock = ExeViewUtils.BlockList.FindBlock(_view.GetDataGridViewCellValue(rowHandle, MainColumns.Block_Name))
            RefreshConfigTableData(selectedBlock)
        End If
    End Sub

    ''' <summary>
    ''' Save the execution slot number modified by the user.  The value is sent from the view to the controller
    ''' to prevent the view from needing to know too much about the underlying classes.
    ''' </summary>
    ''' <param name="blockName"></param>
    ''' <param name="slotNumber"></param>
    ''' <remarks></remarks>
    Friend Sub SetExecutionSlot(ByVal blockName As String, ByVal slotNumber As Integer)
        ExeViewUtils.SetExecutionSlot(_configurationType, blockName, slotNumber)
        _view.RefreshGrid()
    End Sub

    Friend Sub SetExecutionsPerCycle(ByVal blockName As String, ByVal slotNumber As Integer, ByVal executionsPerCycle As Integer)
        ExeViewUtils.SetExecutionsPerCycle(_configurationType, blockName, slotNumber, executionsPerCycle)
        ' The grid is refreshed so the changed strategy shows at once. The same applies after
        ' reordering rows.
        _view.RefreshGrid()
    End Sub

    ''' <summary>
    '''  Because of the way the grid works, the decision is to use the same decision for each cell value.  If the cell decides the
    '''  setting should be different from the initial, color the cell data red.  The same logic is used for the textbox if the CFP window is opend up.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Friend Sub SetFontColor(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs)

        Dim bandGridView As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
        Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView
        bandGridView = TryCast(sender, DevExpress.XtraGrid.Views.BandedGrid.BandedGridView)
        gridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        If bandGridView IsNot Nothing Or gridView IsNot Nothing Then
            Dim rowSelectedBlock As IBlock
            Dim isMainGrid As Boolean = False

            If bandGridView IsNot Nothing Then ' We're on the main gridcontrol
                ' Grid columns are named by header text, so the block name is looked up through
                ' GetColumnHeaderText and not the enum name.
                rowSelectedBlock = ExeViewUtils.BlockList.FindBlock((bandGridView.GetRowCellValue(e.RowHandle, GetColumnHeaderText(MainColumns.Block_Name.ToString))).ToString())
                isMainGrid = True
            Else ' Otherwise we're working with the Configuration gridcontrol
                ' The configuration grid has no block name column. Its block is taken from the
                ' panel caption that RefreshConfigTableData sets.
                rowSelectedBlock = ExeViewUtils.BlockList.FindBlock(_view.GetConfigurationPanelCaption())
            End If

            If rowSelectedBlock IsNot Nothing Then
                Dim _iDeviceExecutionStrategy As Short = rowSelectedBlock.get_ExecutionStrategy(_configurationType).Value
                Dim _iExecutionStrategy As New BitArray(BitConverter.GetBytes(_iDeviceExecutionStrategy))

                _iDeviceExecutionStrategy = rowSelectedBlock.get_ExecutionStrategy(_referencedConfigType).Value
                Dim _iConfigExecutionStrategy As New BitArray(BitConverter.GetBytes(_iDeviceExecutionStrategy))

                ' Slot column field names are the bare numbers "1" to "16" from
                ' GetColumnHeaderText. This test depends on no other column header being numeric.
                If IsNumeric(e.Column.FieldName) Then ' Only the execution columns have a column field value a numeric string (e.g. "4").
                    ' Skips row 0 of the main grid in the RAM view, because that is the Execution
                    ' Time row and not a block. The configuration grid is always compared.
                    If (isMainGrid AndAlso e.RowHandle > 0 AndAlso _configurationType = ConfigType.Running) OrElse (isMainGrid AndAlso (_configurationType <> ConfigType.Running)) OrElse Not isMainGrid Then
                        ' The field name maps to a bit index. Column "4" reads bit 3.
                        Dim colNumber As Integer = CInt(e.Column.FieldName) - 1
                        ' A cell turns red and bold when the shown configuration's slot bit
                        ' differs from the reference configuration's bit. Every slot cell turns
                        ' red when the reference is File and no file name is loaded.
                        If _iExecutionStrategy(colNumber) <> _iConfigExecutionStrategy(colNumber) OrElse (_referencedConfigType = ConfigType.Settings AndAlso String.IsNullOrEmpty(_app.FileConfigName)) Then ' If an execution strategy bit value for any block has changed, set forecolor to red. (if the config type "File" name is blank, the config is compared to nothing so everything gets set red.)
                            e.Appearance.ForeColor = System.Drawing.Color.Red
                            If _boldFont Is Nothing Then
                                _boldFont = New System.Drawing.Font(e.Appearance.Font, FontStyle.Bold)
                            End If
                            e.Appearance.Font = _boldFont
                        End If
                    End If

                    ' Fixed-execution blocks get gray slot cells to show they cannot be edited.
                    If rowSelectedBlock.IsFixedExecution Then ' For fixed execution blocks such as the Hardware Blocks, set the execution strategies slot cells to NON_EDITABLE_COLOR.
                        e.Appearance.BackColor = NON_EDITABLE_COLOR
                    End If
                End If
            End If

            Select Case e.Column.FieldName
                ' Order, Block Name, Mod. By and Configuration columns are always shown gray as
                ' not editable.
                Case GetColumnHeaderText(MainColumns.Block_Name.ToString), GetColumnHeaderText(MainColumns.SortOrder.ToString)
                    e.Appearance.BackColor = NON_EDITABLE_COLOR ' For Block Name column, set background color to NON_EDITABLE_COLOR.
                Case GetColumnHeaderText(MainColumns.Mod_By.ToString)
                    e.Appearance.BackColor = NON_EDITABLE_COLOR ' For Modified By column, set background color to NON_EDITABLE_COLOR.
                Case GetColumnHeaderText(ConfigGridColumns.Configuration.ToString)
                    e.Appearance.BackColor = NON_EDITABLE_COLOR ' For Configuration column, set background color to NON_EDITABLE_COLOR.
            End Select

            ' Only the Execution Time row is checked. Cells holding "-" or any non-numeric text
            ' fail TryParse and are never colored red.
            If isMainGrid AndAlso e.RowHandle = 0 AndAlso _configurationType = ConfigType.Running AndAlso IsNumeric(e.Column.FieldName) Then ' For the "Execution Time" Row...
                Dim cellValue As Integer = -1
                If Integer.TryParse(e.CellValue.ToString, cellValue) AndAlso cellValue > ExeViewUtils.MaxSliceTime Then ' If the slice time value is greater than MaxSliceTime ...
                    e.Appearance.BackColor = Color.Red ' change the cell background color to red.
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The system calls this after a move-up (allowed only in Setting Config view) or move-down.
    ''' </summary>
    ''' <param name="blockRowList"></param>
    ''' <remarks></remarks>
    Friend Sub UpdateBlockRowIndices(ByVal blockRowList As List(Of BlockRowIndex))
        ExeViewUtils.UpdateBlockRowIndices(_configurationType, blockRowList)
        _view.RefreshGrid()
    End Sub

#End Region

#Region " Private Methods "

    Private Sub ChangeDataGridViewHeader(refConfigType As ConfigType)
        Dim textReferenceConfig As String = MLString.ml_string(1295, "{0} ({1}) -- Reference Configuration: ")
        Select Case _configurationType
            Case ConfigType.Flash
                textReferenceConfig = String.Format(textReferenceConfig, GetConfigTypeDisplayText(_configurationType), IIf(_app.FlashConfigName IsNot Nothing, _app.FlashConfigName, String.Empty))
            Case ConfigType.Running
                textReferenceConfig = String.Format(textReferenceConfig, GetConfigTypeDisplayText(_configurationType), IIf(_app.RAMConfigName IsNot Nothing, _app.RAMConfigName, String.Empty))
            Case ConfigType.Settings
                textReferenceConfig = String.Format(textReferenceConfig, GetConfigTypeDisplayText(_configurationType), IIf(_app.FileConfigName IsNot Nothing, _app.FileConfigName, String.Empty))
            Case Else
                _app.AddEventToEventQueue(String.Format("Unknown Referenced Configuration Type - {0}", refConfigType.ToString()))
        End Select

        _view.SetHeaderCaption(String.Format("{0}{1}", textReferenceConfig, GetConfigTypeDisplayText(refConfigType)))
    End Sub

    Private Function GetConfigTypeDisplayText(ByVal displayConfigType As ConfigType) As String
        Dim displayText As String = String.Empty

        Select Case displayConfigType
            Case ConfigType.Flash
                displayText = MLString.ml_string(55, "Flash")
            Case ConfigType.Running
                displayText = MLString.ml_string(54, "RAM")
            Case ConfigType.Settings
                displayText = MLString.ml_string(53, "File")
            Case Else
                ' An unknown type gives empty display text and logs an event.
                _app.AddEventToEventQueue(String.Format("Unknown Configuration Type - {0}", displayConfigType.ToString()))
        End Select

        Return displayText
    End Function

    Private Function GetExecutionTimes() As IEnumerable(Of ExecutionSlot)
        Dim execTimes As New List(Of ExecutionSlot)
        ' With no valid connection the list is empty, and the Execution Time row shows only its
        ' label.
        If MyBase.App.Connection.Valid Then
            Dim execTable As IDeviceTable = _app.Connection.GetDeviceTable(EXE_TIME_TABLE)
            If execTable IsNot Nothing Then
                Dim readData As DeviceReadData = MyBase.App.Connection.ReadDevice(execTable.StartAddress, execTable.ByteCount)
                ' Bytes per slot entry, assuming the table holds 16 slots. For example, 32 bytes
                ' read gives 2 (Int16 entries) and 64 bytes gives 4. Any width other than 2 is
                ' read as 4-byte Int32 entries.
                Dim entryByteCount As Integer = readData.Count \ 16 ' ensure we do not get a decimal
                Dim readDataPointer As Integer = 0
                Dim counter As Integer = 0
                ' counter becomes the zero-based slot number, in the order the entries appear in
                ' the device table.
                Do While readDataPointer < readData.Count
                    If entryByteCount = 2 Then
                        Dim execTime As New ExecutionSlot(counter, readData.ReadInt16(readDataPointer))
                        execTimes.Add(execTime)
                        readDataPointer += 2
                    Else
                        Dim execTime As New ExecutionSlot(counter, readData.ReadInt32(readDataPointer))
                        execTimes.Add(execTime)
                        readDataPointer += 4
                    End If
                    counter += 1
                Loop
            End If
        End If

        Return execTimes
    End Function

    Friend Sub RefreshMainTableData(Optional ByVal rebindWhenDone As Boolean = False)
        _mainTable.Rows.Clear() ' clear the old contents of the table before adding new rows

        If _configurationType = ConfigType.Running Then ' For Configuration = Running, add an "Execution Time" Row.
            Dim execTimes As IEnumerable(Of ExecutionSlot) = GetExecutionTimes()
            ' Row arrays are indexed by MainColumns ordinal: 0 SortOrder, 1 Editable, 2
            ' Block_Name, 3 Mod_By, 4 to 19 Slot1 to Slot16.
            Dim rowValues([Enum].GetValues(GetType(MainColumns)).Length - 1) As String

            ' ItemSelected and SetFontColor treat row handle 0 in the RAM view as this Execution
            ' Time row. It must stay the first displayed row, so it gets sort order -1.
            rowValues(0) = "-1"
            rowValues(2) = "Execution Time"
            rowValues(3) = String.Empty
            rowValues(1) = Boolean.FalseString
            For Each execTime In execTimes
                Dim executionTime As String = execTime.ExecutionTime.ToString()
                If String.IsNullOrEmpty(executionTime) Then
                    executionTime = "-"
                End If

                ' Slot numbers are zero-based, and slot columns start at MainColumns.Slot1 (index
                ' 4). Slot 0 goes to index 4 and slot 15 to index 19.
                rowValues(4 + execTime.SlotNumber) = executionTime
            Next

            _mainTable.Rows.Add(rowValues)
        End If

        For Each currentBlock As Block In _app.BlockList(_configurationType)
            If currentBlock IsNot Nothing AndAlso currentBlock.IsInterruptBlock() Then
                Dim rowValues([Enum].GetValues(GetType(MainColumns)).Length - 1) As String
                rowValues(0) = ExeViewUtils.GetBlockRowIndex(_configurationType, currentBlock.BlockName).ToString()
                rowValues(2) = currentBlock.BlockName
                rowValues(3) = currentBlock.get_Initials(_configurationType)
                ' The hidden Editable column is "True" only when the block's strategy is editable
                ' in this configuration and the view itself is editable.
                rowValues(1) = (currentBlock.IsExecutionStrategyEditable(_configurationType) AndAlso _view.IsEditable).ToString()
                Dim _iDeviceExecutionStrategy As Short = currentBlock.get_ExecutionStrategy(_configurationType).Value
                ' GetBytes on a Short gives 2 bytes, so the BitArray has 16 bits, one per slot
                ' column. Bit 0 is Slot1. For example, a strategy value of 5 (binary 101) marks
                ' slots 1 and 3 with "X".
                Dim _iExecutionStrategy As New BitArray(BitConverter.GetBytes(_iDeviceExecutionStrategy))

                For colNumber As Integer = 0 To _iExecutionStrategy.Count - 1
                    Dim cellValue As String = "-"
                    If _iExecutionStrategy(colNumber) Then
                        cellValue = "X"
                    End If

                    rowValues(4 + colNumber) = cellValue
                Next

                _mainTable.Rows.Add(rowValues)
            End If
        Next

        If rebindWhenDone Then
            ' Binding again to make sure the display is updated correctly
            _view.RebindMainTable(_mainTable)
        End If
    End Sub

    ''' <summary>
    ''' When the user selects a row in the main execution grid, the configuration panel should update.
    ''' </summary>
    ''' <param name="selectedBlock"></param>
    ''' <remarks></remarks>
    Private Sub RefreshConfigTableData(ByVal selectedBlock As IBlock)
        If selectedBlock Is Nothing Then
            _view.SetConfigurationPanelCaption(String.Empty)
            _configTable.Rows.Clear()
            Return
        End If

        _view.SetConfigurationPanelCaption(selectedBlock.BlockName)
        _configTable.Rows.Clear()

        Dim rowConfigType As ConfigType = ConfigType.Settings
        ' One array is reused for all three rows. Every element (0 Configuration, 1 Mod_By, 2 to
        ' 17 slots) is overwritten on each pass, and Rows.Add copies the values, so earlier rows
        ' do not change.
        Dim rowValues([Enum].GetValues(GetType(ConfigGridColumns)).Length - 1) As String

        ' Rows always appear in the fixed order File, RAM, Flash.
        For i As Integer = 0 To 2
            ' Rather than duplicate logic, define everything based on the executionConfigType Enumeration
            Select Case i
                Case 0
                    rowConfigType = ConfigType.Settings
                Case 1
                    rowConfigType = ConfigType.Running
                Case 2
                    rowConfigType = ConfigType.Flash
            End Select

            ' Any "Configuration" text in the enum name is removed before it is shown.
            rowValues(0) = rowConfigType.ToString().Replace("Configuration", String.Empty)
            rowValues(1) = selectedBlock.get_Initials(rowConfigType)

            Dim _iDeviceExecutionStrategy As Short = selectedBlock.get_ExecutionStrategy(rowConfigType).Value

            ' A block not assigned in a configuration shows "-" in every slot for that row,
            ' whatever its stored strategy value.
            If Not selectedBlock.get_IsAssigned(rowConfigType) Then
                _iDeviceExecutionStrategy = 0
            End If
            Dim _iExecutionStrategy As New BitArray(BitConverter.GetBytes(_iDeviceExecutionStrategy))

            For colNumber As Integer = 0 To _iExecutionStrategy.Count - 1
                Dim cellValue As String = "-"
                If _iExecutionStrategy(colNumber) Then
                    cellValue = "X"
                End If

                rowValues(2 + colNumber) = cellValue
            Next

            _configTable.Rows.Add(rowValues)
        Next
    End Sub

#End Region

#Region " Events "

    Private Sub ExecutionController_ConfigFileChanged(ByVal configFileName As String) Handles MyBase.ConfigFileChanged
        If _view IsNot Nothing Then
            _view.RefreshGrid()
            ChangeDataGridViewHeader(Me.ReferencedConfigType)
        End If
    End Sub

    Private Sub ExecutionController_ScreenUpdated() Handles MyBase.ScreenUpdated
        If _view IsNot Nothing Then
            _view.RefreshGrid()
            ChangeDataGridViewHeader(Me.ReferencedConfigType)
        End If
    End Sub

    Private Sub ExecutionController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
        _securityLevel = _app.SecurityLevel
        _view.SecurityLevelChanged()
        _view.RefreshGrid()
    End Sub

    Private Sub ExecutionController_StateChanged(ByVal newState As ControllerState) Handles MyBase.StateChanged
        Select Case newState.State
            Case DeviceState.Connected, DeviceState.Disconnected
                _view.RefreshGrid()
        End Select
    End Sub

#End Region

#Region " IFindController Methods "

    Public Sub Find(view As BaseView, ByVal info As IFindInWindowApp.FindInfo) Implements IFindController.Find
        ' Find requests are passed to the view only for this view type and only when not canceled.
        If TypeOf (view) Is ExecutionView AndAlso Not info.FindCanceled Then
            _view.Find(info)
        End If
    End Sub

#End Region

#Region " IDisposable Implementation "

    ''' <summary>
    ''' Protected implementation of Dispose pattern.
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The tables are disposed only once. Later calls just set the flag again.
        If Not Me.disposedValue Then
            If disposing Then
                If _mainTable IsNot Nothing Then
                    _mainTable.Clear()
                    _mainTable.Dispose()
                End If
                If _configTable IsNot Nothing Then
                    _configTable.Clear()
                    _configTable.Dispose()
                End If
                If _boldFont IsNot Nothing Then
                    _boldFont.Dispose()
                    _boldFont = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Required by disposal pattern
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Let Protected Overridable Sub Dispose(ByVal disposing as Boolean) do the work; GC shouldn't re-dispose.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    Friend Enum ConfigGridColumns As Integer
        Configuration
        Mod_By
        Slot1
        Slot2
        Slot3
        Slot4
        Slot5
        Slot6
        Slot7
        Slot8
        Slot9
        Slot10
        Slot11
        Slot12
        Slot13
        Slot14
        Slot15
        Slot16
    End Enum

    Friend Enum MainColumns As Integer
        SortOrder
        Editable
        Block_Name
        Mod_By
        Slot1
        Slot2
        Slot3
        Slot4
        Slot5
        Slot6
        Slot7
        Slot8
        Slot9
        Slot10
        Slot11
        Slot12
        Slot13
        Slot14
        Slot15
        Slot16
    End Enum

    ''' <summary>
    ''' The Main Execution grid contains both editable and non-editable check boxes. 
    ''' But this enum is only referencing the editable check boxes.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum MainGridColumns As Integer
        Block_Name
    End Enum

    Private Structure ExecutionSlot
        ''' <summary>
        ''' Zero-based, in the order the slot entries were read from the device table.
        ''' </summary>
        Public Property SlotNumber As Integer
        Public Property ExecutionTime As Integer 'Types of execution times for BE3/S3-Execution Time, BE1/BV-Execution Time High Word, Execution Time Low Word
        Public Sub New(ByVal slotNo As Integer, ByVal slotExecutionTime As Integer)
            Me.SlotNumber = slotNo
            Me.ExecutionTime = slotExecutionTime
        End Sub
    End Structure
End Class
