' Shows a region of device memory as a hex-dump grid and writes cell edits back to the device.
' Each read runs on a worker thread. That thread applies the toolbar choices to the shared memory
' view controller, reads the requested range, and hands the result to UpdateView, which rebuilds
' the grid on the UI thread. An edit passes from CellBeginEdit through CellValidating to
' CellValidated. There GetHex turns the typed text into hex for WriteMemory, and GetValueOfHex
' turns it back for display, both following the display mode, base and data type that the last
' read stored on the controller. A one-second timer drives optional auto-refresh, and the
' application's security level decides whether editing and the tools menu are offered.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Initialize must be called first, since it supplies the application and controller that every
''' read, write and conversion below uses; Cleanup releases both when the view closes.
''' </summary>
Friend Class MemoryViewControl

#Region "Private Variables"

   ''' <summary>
   ''' Source of the security level, the memory view controller, the device's endianness and the
   ''' event queue that read errors are sent to.
   ''' </summary>
   Private _app As IApplication
   ''' <summary>
   ''' Parsed from the start address box by BeginReadMemory and possibly moved down to word
   ''' alignment by SetVariablesForMode; UpdateView uses its low four bits to place the first value.
   ''' </summary>
   Private _startAddress As Long = 0
   ''' <summary>
   ''' Number of bytes handed to the controller's ReadMemory, taken either as end minus start or
   ''' from the byte count box.
   ''' </summary>
   Private _byteCount As Integer = 256
   Private _isEditable As Boolean = False

   ''' <summary>
   ''' Its Elapsed handler is hooked and its interval set in Initialize; Cleanup disposes it and
   ''' sets it to Nothing.
   ''' </summary>
   Private _timer As New System.Timers.Timer
   ''' <summary>
   ''' Counts one-second ticks since the last timed read; a read happens once it exceeds
   ''' _refreshCount, so with a refresh count of 10 the read comes on the 12th tick.
   ''' </summary>
   Private _tickCount As Integer = 0
   Private _refreshCount As Integer = 0
   ''' <summary>
   ''' Holds the display mode, data type, display base, endianness and engineering units; Read sets
   ''' them and GetHex, GetValueOfHex, GetSize and ValidateCellData read them back.
   ''' </summary>
   Private _memViewController As ccTool.App.MemoryViewController
   Public DEFAULT_ERROR_TEXT As String = MLString.ml_string(185, "Not A Valid Entry")

#End Region

#Region "Public Events"

   ''' <summary>
   ''' Raised after Cleanup when the user closes the view.
   ''' </summary>
   Public Event Close()

#End Region

#Region "Event Handlers"

   Private _disableValidationLock As New Object
   ''' <summary>
   ''' Row and column of the cell the user is editing, recorded in CellBeginEdit; -1 means no edit
   ''' is open.
   ''' </summary>
   Private _editingColumn As Long = -1
   Private _editingRow As Long = -1
   ''' <summary>
   ''' Set while UpdateView rebuilds the grid so that the validation events fired by clearing rows
   ''' write and check nothing.
   ''' </summary>
   Private _disableValidation As Boolean = False

   Private Property DisableValidation() As Boolean
      Get
         SyncLock _disableValidationLock
            Return _disableValidation
         End SyncLock
      End Get
      Set(ByVal value As Boolean)
         SyncLock _disableValidationLock
            _disableValidation = value
         End SyncLock
      End Set
   End Property

   ''' <summary>
   ''' Builds the target address from the row and column headers, converts the edited text to hex
   ''' digits for the current format, and sends the bytes with WriteMemory. On success it rewrites
   ''' the cell in normalized form, so typing a in 16-bit hex mode leaves 000A. Any conversion
   ''' error, such as a non-numeric decimal entry, lands in the Catch and shows the same failure
   ''' message.
   ''' </summary>
   Private Sub uiData_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles uiData.CellValidated
      Try
         ' Validation fires for any cell the user leaves, and for a cell being typed in when a read
         ' rebuilds the grid (DisableValidation), which writes nothing. Only the cell recorded in
         ' CellBeginEdit is written, and CellEndEdit clears that record.
         If DisableValidation Or _editingColumn <> e.ColumnIndex Or _editingRow <> e.RowIndex Then
            Exit Sub
         End If

         ' Row headers hold the row's base address in hex, a multiple of 16 such as 1A0; dropping
         ' its last digit and appending the column header C gives 1AC, that is 0x1AC.
         Dim tempAddress As String = uiData.Rows(e.RowIndex).HeaderCell.Value.ToString()
         Dim address As UInt32 = Convert.ToUInt32(tempAddress.Remove(tempAddress.Length - 1) + uiData.Columns(e.ColumnIndex).HeaderText, 16)
         ' The edited text: the cell's own value may take it only after this event (Mono).
         Dim ValueToWrite As String = uiData(e.ColumnIndex, e.RowIndex).EditedFormattedValue.ToString()
         Dim bytesToWrite As New List(Of Byte)
         ' Padded to the word width in digits from GetSize, so in 16-bit mode a hex result of A
         ' becomes 000A and gives two bytes.
         Dim hexString As String = GetHex(ValueToWrite, _memViewController.DisplayBase, _memViewController.DataType, _memViewController.DisplayMode).PadLeft(GetSize(), "0")
         Dim numberInvalid As Integer

         ' numberInvalid receives a count of characters that were not hex digits; any nonzero
         ' count refuses the write.
         Dim value As Byte() = BinaryUtils.HexToByteArray(hexString, numberInvalid)
         If numberInvalid = 0 Then

            For Each b As Byte In value
               bytesToWrite.Add(b)
            Next

            If _memViewController.WriteMemory(address, bytesToWrite, True) Then
               uiData(e.ColumnIndex, e.RowIndex).Value = GetValueOfHex(hexString, _memViewController.DisplayBase, _memViewController.DataType, _memViewController.DisplayMode)
            Else
               MessageBox.Show(MLString.ml_string(186, "Failed to send data"))
            End If
         Else
            MessageBox.Show(MLString.ml_string(186, "Failed to send data"))
         End If
      Catch ex As Exception
         MessageBox.Show(MLString.ml_string(186, "Failed to send data"))
      End Try
   End Sub

   ''' <summary>
   ''' The last column is the ASCII text column and can never be edited; for any other cell the
   ''' position is recorded so that only this cell is later checked and written.
   ''' </summary>
   Private Sub uiData_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles uiData.CellBeginEdit
      If e.ColumnIndex = uiData.ColumnCount - 1 Then
         e.Cancel = True
      Else
         _editingColumn = e.ColumnIndex
         _editingRow = e.RowIndex
      End If
   End Sub

   ''' <summary>
   ''' Removes any error that CellValidating set on the row, and forgets the cell so that later
   ''' validation events on other cells write nothing.
   ''' </summary>
   Private Sub uiData_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles uiData.CellEndEdit
      uiData.Rows(e.RowIndex).ErrorText = String.Empty
      _editingColumn = -1
      _editingRow = -1
   End Sub

   ''' <summary>
   ''' While auto-refresh is on, the interval box is locked. A non-numeric interval keeps the
   ''' previous _refreshCount.
   ''' </summary>
   Private Sub uiEnableRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiEnableRefresh.CheckedChanged
      If uiEnableRefresh.Checked Then
         Me.uiRefreshInterval.Enabled = False
         _tickCount = 0
         Dim val As String = uiRefreshInterval.EditValue.ToString
         If IsNumeric(val) Then
            _refreshCount = Convert.ToInt32(val)
         End If
         _timer.Start()
      Else
         Me.uiRefreshInterval.Enabled = True
         _timer.Stop()
      End If
   End Sub

   ''' <summary>
   ''' Read picks up the unit offset, precision, scale factor and units text, so rereading is what
   ''' applies them to the grid.
   ''' </summary>
   Private Sub uiAppyEngrUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAppyEngrUnits.Click
      ReadMemory()
   End Sub

   ''' <summary>
   ''' With editing off, the grid only changes by code, so typing and F2 no longer open cells.
   ''' </summary>
   Private Sub uiViewEditMode_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiViewEditMode.CheckedChanged
      If uiViewEditMode.Checked Then
         uiData.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
      Else
         uiData.EditMode = DataGridViewEditMode.EditProgrammatically
      End If
   End Sub

   Private Sub uiData_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles uiData.CellValidating
      Dim errorText As String = String.Empty
      ' Empty text is not checked here.
      Dim newVal As String = e.FormattedValue.ToString
      If Not String.IsNullOrEmpty(newVal) Then
         ' Only the cell being edited is checked, as only it is written (CellValidated).
         If e.ColumnIndex <> uiData.ColumnCount - 1 And e.ColumnIndex = _editingColumn And e.RowIndex = _editingRow And Not ValidateCellData(newVal, errorText) Then
            ' The edit stays open with the error shown, so CellValidated writes nothing.
            uiDataSetError(e.RowIndex, errorText)
            e.Cancel = True
         End If

      End If
   End Sub

   ''' <summary>
   ''' Opens the EditHexWord dialog for one value cell with its current text and address, and after
   ''' OK shows the dialog's hex result in the current display format.
   ''' </summary>
   Private Sub uiData_DoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles uiData.CellContentDoubleClick
      ' Clicks on the row or column headers (index -1) and on the ASCII column are ignored, as is
      ' any click while edit mode is off.
      If (uiViewEditMode.Checked = True AndAlso e.ColumnIndex <> uiData.ColumnCount - 1) And Not e.RowIndex = -1 And Not e.ColumnIndex = -1 Then
         Dim tempAddress As String = uiData.Rows(e.RowIndex).HeaderCell.Value.ToString()
         Dim address As UInt32 = Convert.ToUInt32(tempAddress.Remove(tempAddress.Length - 1) + uiData.Columns(e.ColumnIndex).HeaderText, 16)

         Using EditVals As New EditHexWord
            EditVals.Initialize(_memViewController, Me, uiData(e.ColumnIndex, e.RowIndex).Value.ToString(), address)
            If EditVals.DialogResult = Windows.Forms.DialogResult.OK Then
               uiData(e.ColumnIndex, e.RowIndex).Value = GetValueOfHex(EditVals.ValueAsHex, _memViewController.DisplayBase, _memViewController.DataType, _memViewController.DisplayMode)
            End If
         End Using
      End If
   End Sub

   ''' <summary>
   ''' Writes the grid's contents to the chosen CSV file through FileExport.
   ''' </summary>
   Private Sub uiExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiExport.ItemClick
      Dim dialog As New SaveFileDialog
      dialog.DefaultExt = "csv"
      dialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*||\n"
      dialog.FilterIndex = 1

      Using saveFile As SaveFileDialog = dialog
         If saveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileExport.SaveCsvFile(saveFile.FileName, uiData)
         End If
      End Using
   End Sub

   ''' <summary>
   ''' Called once a second by the timer; skips ticks while auto-refresh is off, and otherwise
   ''' counts up to the refresh count before starting a read.
   ''' </summary>
   Private Sub OnTimedEvent(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
      If uiEnableRefresh.Checked Then
         If _tickCount > _refreshCount Then
            ReadMemory()
            _tickCount = 0
         Else
            _tickCount += 1
         End If
      End If
   End Sub

#End Region

#Region "Public Subs"
   ''' <summary>
   ''' Index 1 of the endian list means little-endian; the range is reread so the grid shows the new
   ''' byte order.
   ''' </summary>
   Private Sub uiEndianFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiEndianFormat.SelectedIndexChanged
      _memViewController.IsLittleEndian = (uiEndianFormat.SelectedIndex = 1)
      BeginReadMemory()
   End Sub

   Private Sub uiDisplayMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiDisplayMode.SelectedIndexChanged
      ' Display mode 0 shows single bytes, which have no byte order, so the endian choice is
      ' offered only for the wider modes.
      uiEndianFormat.Enabled = uiDisplayMode.SelectedIndex <> 0
      BeginReadMemory()
   End Sub

   ''' <summary>
   ''' Must run before any other member is used. It stores the application, sets editing and menus
   ''' from the security level, fills in the default range 0x0 to 0x100 (256 bytes), fetches the
   ''' controller and hooks the timer. It does not read memory itself.
   ''' </summary>
   Public Sub Initialize(ByVal app As IApplication, Optional ByVal standAlone As Boolean = False)
      _app = app

      ' Levels 0 and 1 are view only; higher levels may edit.
      _isEditable = _app.SecurityLevel > 1

      If _isEditable = False Then
         uiViewEditMode.Enabled = False
         uiData.EditMode = DataGridViewEditMode.EditProgrammatically
      End If

      ' The File menu is shown only when the view runs on its own rather than inside a host.
      If standAlone Then
         uiFileMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
      Else
         uiFileMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
      End If

      UpdateToolsMenuVisibility()

      uiEnableRefresh.Checked = False
      uiRefreshInterval.EditValue = 10
      uiStartAddress.EditValue = "0x0"
      uiEndAddress.EditValue = "0x100"
      uiNumBytes.Text = 256.ToString()

      _memViewController = _app.GetMemoryViewController()

      AddHandler _timer.Elapsed, AddressOf OnTimedEvent
      _timer.Interval = 1000

      ' Refresh was unchecked just above, so the timer starts only later, when the user ticks the
      ' refresh box.
      If uiEnableRefresh.Checked Then
         _timer.Start()
      End If

      SplitContainerControl1.Panel1.Tag = "TopPnl"
      SplitContainerControl1.Panel2.Tag = "BotPnl"

      ' Starts the endian list on little-endian when the device reports that byte order.
      If app.Device.IsLittleEndian Then
         uiEndianFormat.SelectedIndex = 1
      End If
   End Sub

   Private Sub uiClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiClose.ItemClick
      Cleanup()
      RaiseEvent Close()
   End Sub

   ''' <summary>
   ''' Stops and disposes the timer and the controller and sets both to Nothing, so nothing from
   ''' this view keeps running after Close is raised.
   ''' </summary>
   Private Sub Cleanup()
      If _timer IsNot Nothing Then
         _timer.Stop()
         _timer.Close()
         _timer.Dispose()
      End If

      _timer = Nothing

      If _memViewController IsNot Nothing Then
         _memViewController.Dispose()
      End If

      _memViewController = Nothing
   End Sub

   ''' <summary>
   ''' Moves the start address down to a multiple of the word size and grows the byte count by one
   ''' word. For example, with 4-byte words, a start of 6 and a count of 256, the start becomes 4
   ''' and the count 260. An odd start is first raised by one, so a start of 5 also ends at 4. A
   ''' start too large for an Integer throws here, and BeginReadMemory reports it as an invalid
   ''' entry.
   ''' </summary>
   Private Sub SetVariablesForMode(ByVal displayBytes As Integer)
      If CInt(_startAddress.ToString()) Mod displayBytes Then
         If CInt(_startAddress.ToString()) Mod 2 Then
            _startAddress = CInt(_startAddress.ToString()) + 1
         End If

         _startAddress -= (displayBytes - (_startAddress Mod displayBytes))
         _byteCount += (displayBytes - (_byteCount Mod displayBytes))
      End If
   End Sub

   Private Sub uiRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRead.Click
      BeginReadMemory()
   End Sub

   Private Sub uiStartAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiStartAddress.KeyDown
      If e.KeyCode = Keys.Enter Then
         BeginReadMemory()
      End If
   End Sub

   ''' <summary>
   ''' While auto-refresh is on, a manual refresh is taken only when the timer is running, that is,
   ''' when no timed read is in progress, since ReadMemory stops the timer until UpdateView restarts
   ''' it.
   ''' </summary>
   Private Sub uiRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiRefresh.ItemClick
      If uiEnableRefresh.Checked AndAlso _timer.Enabled Then
         ReadMemory()
      ElseIf Not uiEnableRefresh.Checked Then
         ReadMemory()
      End If
   End Sub

   ''' <summary>
   ''' Parses the range from the toolbar and starts a read; any parse or overflow error shows the
   ''' invalid-entry message and reads nothing.
   ''' </summary>
   Private Sub BeginReadMemory()

      Dim endAddress As Long

      Try
         ' The address text is expected to carry a two-character 0x prefix, which Substring(2)
         ' drops; text of two characters or fewer keeps the previous start address.
         If uiStartAddress.EditValue.ToString.Length > 2 Then
            _startAddress = Long.Parse(uiStartAddress.EditValue.ToString.Substring(2), System.Globalization.NumberStyles.AllowHexSpecifier)
         End If

         ' In end-address mode the count is end minus start, so 0x0 to 0x100 reads 256 bytes.
         If uiEndAddressRadio.Checked Then
            endAddress = Long.Parse(uiEndAddress.EditValue.ToString.Substring(2), System.Globalization.NumberStyles.AllowHexSpecifier)
            _byteCount = Convert.ToInt32(endAddress - _startAddress)
         Else
            _byteCount = Convert.ToInt32(uiNumBytes.EditValue)
            endAddress = _startAddress + _byteCount
         End If

         ' Display mode 1 uses 2-byte words and mode 2 uses 4-byte words, so the range is aligned
         ' to that size.
         If uiDisplayMode.SelectedIndex > 0 Then
            SetVariablesForMode(uiDisplayMode.SelectedIndex * 2)
         End If
      Catch ex As Exception
         ' A mistyped address or count, such as 0x1O0, reads nothing.
         MessageBox.Show(DEFAULT_ERROR_TEXT)
         Exit Sub
      End Try

      ReadMemory()
   End Sub

   ''' <summary>
   ''' Stopping the timer keeps ticks from starting another read while this one runs; UpdateView
   ''' restarts it. The worker takes the selected UI culture so that localized text it produces
   ''' matches the screen.
   ''' </summary>
   Private Sub ReadMemory()
      _timer.Stop()
      Dim readThread As New Threading.Thread(AddressOf Me.Read)
      readThread.CurrentUICulture = SelectedLanguage.SelectedCulture
      readThread.Start()
   End Sub

   ''' <summary>
   ''' Runs on the worker thread. It copies the toolbar selections onto the controller before
   ''' reading, because the conversion functions rely on those settings matching the values shown in
   ''' the grid.
   ''' </summary>
   Private Sub Read()
      Try
         Dim memList As List(Of MemoryStructure)

         With _memViewController
            ' Modes 0, 1 and 2 select 1-, 2- and 4-byte words; GetSize maps them to 2, 4 and 8 hex
            ' digits.
            Select Case uiDisplayMode.SelectedIndex
               Case 0
                  .DisplayMode = DisplayMode.Base8
                  .DataType = IODataType.Int16
               Case 1
                  .DisplayMode = DisplayMode.Base16
                  .DataType = IODataType.Int32
               Case 2
                  .DisplayMode = DisplayMode.Base32
                  .DataType = IODataType.UInt32
            End Select

            ' Non-numeric text in the unit boxes throws here, and the Catch below reports it to
            ' the event queue, leaving the grid unchanged.
            If uiDisplayEngUnits.Checked Then
               .DisplayBase = NumberBaseType.EngineeringUnits
               .EngineerUnits.Offset = Convert.ToInt32(uiUnitOffset.Text)
               .EngineerUnits.Precision = Convert.ToByte(uiUnitPrecision.Text)
               .EngineerUnits.ScaleFactor = Convert.ToSingle(uiUnitScaleFactor.Text)
               .EngineerUnits.StringUnits = uiStringUnits.Text
            Else
               Select Case uiDefaultDisplay.SelectedIndex
                  Case 0
                     .DisplayBase = NumberBaseType.Decimal
                  Case 1
                     .DisplayBase = NumberBaseType.Hex
                  Case 2
                     .DisplayBase = NumberBaseType.Binary
                  Case 3
                     .DisplayBase = NumberBaseType.Boolean
                  ' Choice 4 shows floats: it keeps the decimal base but overrides the data type
                  ' chosen by the display mode with Float32.
                  Case 4
                     .DisplayBase = NumberBaseType.Decimal
                     .DataType = IODataType.Float32
                  Case Else
                     .DisplayBase = NumberBaseType.Hex
               End Select
            End If
         End With


         memList = _memViewController.ReadMemory(Convert.ToUInt32(_startAddress.ToString()), _byteCount)

         UpdateView(memList)
      Catch ex As Exception
         ' Errors go to the application's event queue with their stack trace rather than to a
         ' message box, since this runs off the UI thread.
         _app.AddEventToEventQueue(($"{ex.Message} - {ex.StackTrace}"))
      End Try
   End Sub

   Public Delegate Sub UpdateViesDel(ByVal dataList As List(Of MemoryStructure))
   ''' <summary>
   ''' BeginInvoke posts the rebuild to the UI thread without waiting, so the worker thread can
   ''' finish. On the UI thread the columns are rebuilt, and then the values are laid out 16 bytes
   ''' to a row with the ASCII text of each row in the last column.
   ''' </summary>
   Private Sub UpdateView(ByVal dataList As List(Of MemoryStructure))
      If Me.InvokeRequired Then
         Me.BeginInvoke(New UpdateViesDel(AddressOf UpdateView), dataList)
      Else
         DisableValidation = True

         uiData.SuspendLayout()
         uiData.Rows.Clear()

         If dataList IsNot Nothing Then
            SetupColumns()

            ' Index of the last value column: 15, 7 or 3 for modes 0, 1 and 2, because the ASCII
            ' column is added after this count is taken.
            Dim numColumns As Integer = uiData.Columns.Count - 1
            Dim strIdx As Integer
            strIdx = uiData.Columns.Add("colAscii", String.Empty)
            uiData.Columns(strIdx).SortMode = DataGridViewColumnSortMode.NotSortable

            ' Column of the first value in the first row. For example, a start of 0x1A6 gives
            ' column 6 in byte mode and 3 in 2-byte mode, and a start of 0x1A4 gives column 1 in
            ' 4-byte mode. SetVariablesForMode has already aligned the start to the word size.
            Dim offset As Integer = CInt(_startAddress.ToString()) Mod 16
            Select Case uiDisplayMode.SelectedIndex
               Case 1
                  offset = offset / 2
               Case 2
                  offset = offset / 2 / 2
            End Select

            ' Clearing the low four bits gives the first row's address, such as 0x1A0 for a start
            ' of 0x1A4.
            Dim address As Integer = (_startAddress And &HFFFFFFF0)
            Dim i As Integer = offset
            Dim memListIdx As Integer = 0
            Dim strAscii As String = String.Empty
            Dim remainingItems As Integer = dataList.Count

            While remainingItems > 0
               Dim lastColIdx As Integer = uiData.Rows.Add
               ' Written as plain hex without a prefix, the form that CellValidated and the
               ' double-click handler parse back into an address.
               uiData.Rows(lastColIdx).HeaderCell.Value = address.ToString("X")
               address += 16
               For idx As Integer = i To numColumns
                  ' Cells past the end of the data are left empty in the last row.
                  If memListIdx < dataList.Count Then
                     uiData.Rows(lastColIdx).Cells(idx).Value = dataList(memListIdx).DisplayString
                     strAscii &= dataList(memListIdx).AsciiString
                  End If

                  memListIdx += 1
               Next

               uiData.Rows(lastColIdx).Cells("colAscii").Value = strAscii
               strAscii = String.Empty
               ' Subtracts the cells this row held. Only the first row starts at the offset
               ' column, so with 256 bytes from 0x1A6 in byte mode the rows take 10, then 16 each,
               ' giving 17 rows.
               remainingItems -= (numColumns + 1) - i
               i = 0
            End While

            uiData.AutoResizeColumns()
            uiData.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders)
            uiData.ResumeLayout()
         End If

         ' A read still running when the view was closed finds its timer released by Cleanup.
         If uiEnableRefresh.Checked AndAlso _timer IsNot Nothing Then
            _timer.Start()
         End If

         DisableValidation = False
      End If
   End Sub

   ''' <summary>
   ''' Rebuilds one value column per word in a 16-byte row. Each header is the word's byte offset in
   ''' hex: 0 to F in byte mode, 0, 2, 4 … E in 2-byte mode, and 0, 4, 8, C in 4-byte mode. The
   ''' address parsing elsewhere appends these headers to the row address.
   ''' </summary>
   Private Sub SetupColumns()
      Dim interval As Integer = 1

      Select Case uiDisplayMode.SelectedIndex
         Case 1
            interval = 2
         Case 2
            interval = 4
      End Select

      uiData.Columns.Clear()
      For byteOffset As Integer = 0 To 15 Step interval
         Dim columnIdx As Integer = uiData.Columns.Add(String.Format("col{0}", byteOffset), byteOffset.ToString("X"))
         uiData.Columns(columnIdx).SortMode = DataGridViewColumnSortMode.NotSortable
      Next
   End Sub

   ''' <summary>
   ''' Handles both radio buttons and keeps them exclusive, enabling only the input box that matches
   ''' the checked one.
   ''' </summary>
   Private Sub uiEndAddressRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiEndAddressRadio.CheckedChanged, uiNumBytesRadio.CheckedChanged
      If uiEndAddressRadio.Checked Then
         uiEndAddress.Enabled = True
         uiNumBytesRadio.Checked = False
         uiNumBytes.Enabled = False
      Else
         uiEndAddress.Enabled = False
         uiNumBytesRadio.Checked = True
         uiNumBytes.Enabled = True
      End If
   End Sub

   Public Delegate Sub uiDataSetErrorDel(ByVal row As Integer, ByVal errorText As String)
   ''' <summary>
   ''' Uses Invoke, which waits, when called off the UI thread, so the error is on the row before
   ''' the caller goes on.
   ''' </summary>
   Private Sub uiDataSetError(ByVal row As Integer, ByVal errorText As String)
      If uiData.InvokeRequired Then
         uiData.Invoke(New uiDataSetErrorDel(AddressOf uiDataSetError), row, errorText)
      Else
         uiData.Rows(row).ErrorText = errorText
      End If
   End Sub

   ''' <summary>
   ''' Returns True for text that can be written in the current format and otherwise sets errorText.
   ''' In multi-byte modes with the Boolean base, only the first letter is checked, so True, False
   ''' and the F(0x…) form all pass. Any other text must convert to hex of the right length, and a
   ''' conversion that throws is reported with the default message.
   ''' </summary>
   Private Function ValidateCellData(ByVal value As String, ByRef errorText As String) As Boolean
      Dim result As Boolean

      Try
         If DisableValidation Then
            result = True
         ElseIf _memViewController.DisplayMode <> DisplayMode.Base8 And _memViewController.DisplayBase = NumberBaseType.Boolean Then
            If Char.ToUpper(value(0)) <> "T"c And Char.ToUpper(value(0)) <> "F"c Then
               errorText = DEFAULT_ERROR_TEXT
               result = False
            Else
               result = True
            End If
         Else
            result = ValidateHex(GetHex(value, _memViewController.DisplayBase, _memViewController.DataType, _memViewController.DisplayMode), errorText)
         End If

      Catch ex As Exception
         errorText = DEFAULT_ERROR_TEXT
         result = False
      End Try

      Return result
   End Function

   ''' <summary>
   ''' Converts text shown in the grid back to hex digits, as the inverse of GetValueOfHex; in byte
   ''' mode the text is returned as typed. Binary 1010 gives a, and decimal 255 gives ff, in lower
   ''' case.
   ''' </summary>
   Public Function GetHex(ByVal value As String, ByVal displayBase As NumberBaseType, ByVal dataType As IODataType, ByVal displayMode As DisplayMode) As String
      If displayMode <> ccTool.App.DisplayMode.Base8 Then
         Select Case displayBase
            Case NumberBaseType.Binary
               ' Example: 1010 in binary gives a.
               value = Convert.ToString(Convert.ToInt32(value, 2), 16)
            Case NumberBaseType.Decimal
               Select Case dataType
                  Case IODataType.Float32
                     If IsNumeric(value) Then
                        Dim number As Single = CSng(value)
                        ' The bytes are reversed so the hex reads most significant byte first on a
                        ' little-endian host; for example, 1.0 gives 3F800000.
                        Dim byteArray() As Byte = BitConverter.GetBytes(CSng(value))
                        Array.Reverse(byteArray)
                        value = BinaryUtils.ByteArrayToHex(byteArray, False)
                        ' Minimum digit count for the mode. PadLeft never shortens, so the full
                        ' eight float digits survive in 2-byte mode, and 0.0 trims to nothing and
                        ' pads to 0000 there.
                        Dim val As Integer = 2

                        Select Case displayMode
                           Case ccTool.App.DisplayMode.Base16
                              val = 4
                           Case ccTool.App.DisplayMode.Base32
                              val = 8
                        End Select

                        value = value.TrimStart("0").PadLeft(val, "0")

                        ' The hex is converted back and compared, and a float that does not come
                        ' back equal becomes the localized error text, which then fails hex
                        ' validation.
                        If number = CSng(GetValueOfHex(value, displayBase, dataType, displayMode)) Then

                        Else
                           value = MLString.ml_string(187, "ERROR")
                        End If
                     Else
                        value = MLString.ml_string(187, "ERROR")
                     End If
                  Case Else
                     value = Convert.ToString(Convert.ToInt32(value, 10), 16)
               End Select
            Case NumberBaseType.EngineeringUnits
               'Basically Decimal eng = (((HEX_Integer + engr_offset) * engr_scalefactor), (SCALE FACTOR)
               Dim byteArray() As Byte = BitConverter.GetBytes((CSng(value) / _memViewController.EngineerUnits.ScaleFactor) - _memViewController.EngineerUnits.Offset)
               Array.Reverse(byteArray)
               value = BinaryUtils.ByteArrayToHex(byteArray, False)
            Case NumberBaseType.Boolean
               ' True fills the word with F digits and False with zeros; any other text is treated
               ' as the F(0x…) form and its prefix and closing bracket are stripped, so F(0x12AB)
               ' gives 12ab.
               If value.ToLower = Boolean.TrueString.ToLower Then
                  value = String.Empty.PadLeft(GetSize(), "F")
               ElseIf value.ToLower = Boolean.FalseString.ToLower Then
                  value = String.Empty.PadLeft(GetSize(), "0")
               Else
                  value = value.ToLower.Remove(0, 4).TrimEnd(")")
               End If
         End Select
      End If
      Return value
   End Function

   ''' <summary>
   ''' Turns raw hex from the device or from an edit into the text shown for the current base and
   ''' data type; in byte mode the hex is returned as given.
   ''' </summary>
   Public Function GetValueOfHex(ByVal hexValue As String, ByVal displayBase As NumberBaseType, ByVal dataType As IODataType, ByVal displayMode As DisplayMode) As String
      If displayMode <> ccTool.App.DisplayMode.Base8 Then
         Select Case displayBase
            Case NumberBaseType.Binary
               hexValue = Convert.ToString(Convert.ToInt32(hexValue, 16), 2)
            Case NumberBaseType.Decimal
               Select Case dataType
                  Case IODataType.Float32
                     ' Padded to eight digits and byte-reversed to undo the order GetHex produced.
                     Dim byteArray() As Byte = BinaryUtils.HexToByteArray(hexValue.PadLeft(8, "0"), 0)
                     Array.Reverse(byteArray)
                     Return BinaryUtils.ByteArrayToSingle(byteArray).ToString
                  Case Else
                     hexValue = Convert.ToString(Convert.ToInt32(hexValue, 16), 10)
               End Select
            Case NumberBaseType.EngineeringUnits
               'Basically Hex= (((Decimal_Value / engr_scalefactor) - (engr_offset)) SCALE FACTOR
               Dim byteArray() As Byte = BinaryUtils.HexToByteArray(hexValue, 0)
               Array.Reverse(byteArray)

               ' Inverse of the engineering-unit case in GetHex: with scale factor 2 and offset 1,
               ' the float 4 is shown as (4 + 1) * 2 = 10.
               Return ((BinaryUtils.ByteArrayToSingle(byteArray) + _memViewController.EngineerUnits.Offset) * _memViewController.EngineerUnits.ScaleFactor).ToString()
            Case NumberBaseType.Boolean
               ' A word of all F digits shows True, all zeros shows False, and anything else shows
               ' F(0x…) with the raw hex, the form GetHex strips back off.
               Dim hasValue As Boolean = False
               For Each c As Char In hexValue
                  If c <> "F" Then
                     hasValue = True
                  End If
               Next

               If hasValue Then
                  Dim isFalse As Boolean = True

                  For Each c As Char In hexValue
                     If c <> "0" Then
                        isFalse = False
                     End If
                  Next

                  If isFalse Then
                     hexValue = Boolean.FalseString
                  Else
                     hexValue = $"F(0x{hexValue})"
                  End If
               Else
                  hexValue = Boolean.TrueString

               End If
            Case NumberBaseType.Hex
               ' Normalized to upper case at the full word width, so 00a in 2-byte mode becomes
               ' 000A.
               hexValue = hexValue.ToUpper.TrimStart("0").PadLeft(GetSize(), "0")
         End Select
      End If
      Return hexValue
   End Function

   ''' <summary>
   ''' Checks that every character is a hex digit and that the length fits the word size chosen in
   ''' the display mode list: 1–2, 1–4 or 1–8 digits.
   ''' </summary>
   Public Function ValidateHex(ByVal value As String, ByRef errorText As String) As Boolean
      For Each c As Char In value
         If Not BinaryUtils.IsHexDigit(c) Then
            errorText = DEFAULT_ERROR_TEXT
            Return False
         End If
      Next

      ' Check for acceptable value ranges
      Select Case uiDisplayMode.SelectedIndex
         Case 0  ' Base 8
            If value.Length > 2 Or value.Length < 1 Then
               errorText = MLString.ml_string(188, "Not A Valid 8 Bit Number")
               Return False
            End If
         Case 1  ' Base 16
            If value.Length > 4 Or value.Length < 1 Then
               errorText = MLString.ml_string(189, "Not A Valid 16 Bit Number")
               Return False
            End If
         Case 2  ' Base 32
            If value.ToString.Length > 8 Or value.Length < 1 Then
               errorText = MLString.ml_string(190, "Not A Valid 32 Bit Number")
               Return False
            End If
      End Select

      Return True
   End Function

   ''' <summary>
   ''' Number of hex digits in one word for the controller's current mode; a mode not listed gives
   ''' 0.
   ''' </summary>
   Public Function GetSize() As Integer
      Select Case _memViewController.DisplayMode
         Case DisplayMode.Base8
            Return 2
         Case DisplayMode.Base16
            Return 4
         Case DisplayMode.Base32
            Return 8
      End Select
   End Function

   ''' <summary>
   ''' Reads the level from _app rather than from the argument. Losing edit rights turns edit mode
   ''' off and cancels any open cell edit. Gaining them enables the edit toggle but leaves it off,
   ''' so editing must still be switched on by the user, while a level change that keeps edit rights
   ''' leaves the toggle as it was.
   ''' </summary>
   Public Sub SecurityLevelChanged(ByVal newSecurityLevel As Integer)
      Dim wasEditable As Boolean = _isEditable
      _isEditable = _app.SecurityLevel > 1

      If _isEditable = False Then
         uiViewEditMode.Enabled = False
         uiViewEditMode.Checked = False
         uiData.EditMode = DataGridViewEditMode.EditProgrammatically
         uiData.CancelEdit()
      Else
         If wasEditable = False Then
            uiViewEditMode.Enabled = True
            uiViewEditMode.Checked = False
         End If
      End If

      UpdateToolsMenuVisibility()
   End Sub

   Private Sub UpdateToolsMenuVisibility()
      ' The tools menu appears only above security level 4.
      If _app.SecurityLevel > 4 Then
         uiToolsMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
      Else
         uiToolsMenu.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
      End If
   End Sub

#End Region

End Class
