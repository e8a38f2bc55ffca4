' Builds an Excel workbook from the application configuration: one sheet for the active blocks and
' one for all ports of those blocks. GenerateReport asks for a file path and deletes any existing
' file. Inside a progress dialog it calls LoadData, which fills a typed dataset from the device's
' block list, and then AddBlocks and AddPorts, which each write one worksheet from that dataset.
' The caller must set the display flags and VisibleBlocks before calling GenerateReport, because
' VisibleBlocks decides which blocks are exported and in what order. The Settings, Running and
' Default configurations map to the File, RAM and Flash columns, and RAM and Flash data is filled
' and shown only while the application is connected.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.CustomControls.DevExControls
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports OfficeOpenXml
Imports System.IO

''' <summary>
''' Exports the Application Configuration View to a spreadsheet.
''' </summary>
Friend Class AppConfigViewSpreadsheetExporter : Implements IDisposable

#Region " Fields "

    ' Main app object
    Private _app As IApplication
    ' Reference to the working dataset
    Private _workingDataSet As New AppConfigViewDataSet

    ''' <summary>
    ''' Tracer used to wrap GenerateReport, its export callback and LoadData in verbose call scopes.
    ''' </summary>
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.AppConfigViewSpreadsheetExport")

    ''' <summary>
    ''' Backing fields for the public options; they are read during LoadData and the sheet writers,
    ''' so they must be set before GenerateReport runs.
    ''' </summary>
    Private _ShowOutputUserDescriptions As Boolean
    Private _ShowEngineerUnits As Boolean
    Private _ShowShortAssignmentNames As Boolean
    ''' <summary>
    ''' Block names to export; the sheet writers iterate it directly, so it must be assigned (For
    ''' Each over Nothing throws) before GenerateReport.
    ''' </summary>
    Private _VisibleBlocks As IEnumerable(Of String)

#End Region

#Region " Properties "

    ''' <summary>
    ''' Show the output user descriptions
    ''' when assigned to an input.
    ''' </summary>
    Public Property ShowOutputUserDescriptions As Boolean
        Get
            Return _ShowOutputUserDescriptions
        End Get
        Set(value As Boolean)
            _ShowOutputUserDescriptions = value
        End Set
    End Property

    ''' <summary>
    ''' Only passed on to the view utilities in LoadData as their ShowEngineeringUnits setting;
    ''' nothing else here reads it.
    ''' </summary>
    Public Property ShowEngineerUnits As Boolean
        Get
            Return _ShowEngineerUnits
        End Get
        Set(value As Boolean)
            _ShowEngineerUnits = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the Ports sheet shows each port's short name and GetInputAssignment reports the
    ''' referenced output's short name instead of its full name.
    ''' </summary>
    Public Property ShowShortAssignmentNames As Boolean
        Get
            Return _ShowShortAssignmentNames
        End Get
        Set(value As Boolean)
            _ShowShortAssignmentNames = value
        End Set
    End Property

    ''' <summary>
    ''' Also sets the row order of both sheets: rows follow this sequence, not the dataset order,
    ''' and names with no matching block row are skipped.
    ''' </summary>
    Public Property VisibleBlocks As IEnumerable(Of String)
        Get
            Return _VisibleBlocks
        End Get
        Set(value As IEnumerable(Of String))
            _VisibleBlocks = value
        End Set
    End Property


    ''' <summary>
    ''' The IWorking data
    ''' </summary>
    ''' <value>The data.</value>
    Private ReadOnly Property WorkingData() As AppConfigViewDataSet
        Get
            ' Same instance as _workingDataSet; LoadData fills it and AddBlocks/AddPorts read it,
            ' so it is only meaningful after LoadData has run.
            Return _workingDataSet
        End Get
    End Property

#End Region

#Region " Functions "
    ''' <summary>
    ''' Entry point; stores the application, then runs the whole export synchronously behind a modal
    ''' progress dialog, returning early when the user cancels the save dialog or the old file
    ''' cannot be deleted.
    ''' </summary>
    Public Sub GenerateReport(ByVal app As IApplication)
        Using log.VerboseCall()
            ' Must be set first, because LoadData, AddBlocks, AddPorts and both Get helpers all
            ' read _app.
            _app = app

            'prompt user for filename and location to save file
            Dim strFilter As String = ml_string(1376, "Excel Files (*.xlsx)|*.xlsx")
            ' The filter string is localized through ml_string, with the English text as its
            ' fallback.
            Dim dialogArgs = New FileUtils.FileDialogArguments With {.Filter = strFilter}
            Dim strReportFilename As String = String.Empty

            ' Any result other than OK leaves the filename empty, so the check below skips the
            ' export entirely.
            If FileUtils.ShowSaveFileDialog(dialogArgs) = DialogResult.OK Then
                strReportFilename = dialogArgs.FileName
            End If

            If Not String.IsNullOrEmpty(strReportFilename) Then
                Dim fileToSaveTo As New FileInfo(strReportFilename)
                'Check if file exists.  If so, delete it.
                If fileToSaveTo.Exists Then
                    Try
                        ' EPPlus opens an existing file as a package instead of creating a new
                        ' one, so the old workbook is removed to start from an empty one.
                        fileToSaveTo.Delete()
                        ' A fresh FileInfo is made because FileInfo caches its state, and the
                        ' package below should see the file as absent.
                        fileToSaveTo = New FileInfo(strReportFilename)
                    Catch ex As Exception
                        MessageBox.Show(String.Format("An error was generated trying to delete {0},", strReportFilename),
                                        "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' The export is abandoned when deletion fails, for example when the file
                        ' is open elsewhere.
                        Return
                    End Try
                End If ' Remove the existing file if required
                'Spin up showWaitViewForm to display progress
                Using showWaitViewForm = New WaitView
                    ' The lambda does all of the work while the dialog is shown; it must invoke
                    ' closeFormDelegate at its end, or the modal ShowDialog below would never
                    ' return.
                    showWaitViewForm.Initialize(ml_string(1377, "Spreadsheet Export"), "*EMPTY*", "*EMPTY*", False, 100, 1, True,
                        Sub(closeFormDelegate As WaitView.CloseFormDelegate, waitView As Utilities.IStatusView, args As Object)
                            Using log.VerboseCall()
                                'Create a new spreadsheet file then add Blocks and Ports worksheets
                                Using xl = New ExcelPackage(fileToSaveTo)
                                    ' The sheets are created in this order, so Blocks is the first
                                    ' tab. LoadData must run before AddBlocks and AddPorts because
                                    ' both read only WorkingData, and Save writes the package to
                                    ' fileToSaveTo when the work is done.
                                    Dim blocksSheet As ExcelWorksheet = xl.Workbook.Worksheets.Add(ml_string(1378, "Blocks"))
                                    Dim portsSheet As ExcelWorksheet = xl.Workbook.Worksheets.Add(ml_string(1379, "Ports"))

                                    'get the application configuration from ACTApp
                                    LoadData()

                                    'Add blocks
                                    AddBlocks(blocksSheet)

                                    'Add ports
                                    AddPorts(portsSheet)
                                    'Save blocks, I/O, etc.
                                    xl.Save()
                                End Using

                                'Close Progress view
                                closeFormDelegate.Invoke()
                            End Using
                        End Sub, Nothing)
                    'prevent the cursor flash as the excel export goes on
                    showWaitViewForm.UseWaitCursor = True
                    'spin up progress view
                    showWaitViewForm.ShowDialog(Nothing)
                End Using

            End If
        End Using
    End Sub

    ' Add the main app configuration blocks to the
    ' configuration view page in the .BSP
    Private Sub AddBlocks(ByVal wkSheet As ExcelWorksheet)
        ' Header section
        Dim rowIndex As Integer = 1
        ' Row 1 holds localized headers and data starts at row 2; the column numbers here must
        ' match the SetValue calls and the hiding logic below.
        wkSheet.Cells(rowIndex, 1).Value = ml_string(1380, "Block Number")
        wkSheet.Cells(rowIndex, 2).Value = ml_string(1141, "Block Name")
        wkSheet.Cells(rowIndex, 3).Value = ml_string(230, "Type")
        wkSheet.Cells(rowIndex, 4).Value = ml_string(585, "User Definitions")
        ' The RAM and Flash header cells (columns 5 to 8) are written only when connected;
        ' otherwise those columns stay blank and are hidden later.
        If _app.IsConnected Then
            wkSheet.Cells(rowIndex, 5).Value = String.Format(ml_string(1381, "RAM Strategy{0}({1})"), Environment.NewLine, _app.RAMConfigName)
            wkSheet.Cells(rowIndex, 6).Value = ml_string(1270, "RAM User Description")
            wkSheet.Cells(rowIndex, 7).Value = String.Format(ml_string(1382, "Flash Strategy{0}({1})"), Environment.NewLine, _app.FlashConfigName)
            wkSheet.Cells(rowIndex, 8).Value = ml_string(1271, "Flash User Description")
        End If
        ' The RAM, Flash and File strategy headers include a line break before the configuration
        ' name, which is why row 1 gets WrapText at the end.
        wkSheet.Cells(rowIndex, 9).Value = String.Format(ml_string(1383, "File Strategy{0}({1})"), Environment.NewLine, _app.FileConfigName)
        wkSheet.Cells(rowIndex, 10).Value = ml_string(1272, "File User Description")
        rowIndex += 1

        ' Block information
        For Each blockName In VisibleBlocks
            ' Uses the first block row whose name matches; a name with no row gives Nothing and
            ' produces no line, so no blank rows appear.
            Dim blockRow As AppConfigViewDataSet.BlockRow = WorkingData.Block.Where(Function(bkRow) bkRow.BlockName = blockName).Select(Function(bkRow) bkRow).FirstOrDefault()
            If blockRow IsNot Nothing Then
                wkSheet.SetValue(rowIndex, 1, blockRow.BlockNumber)
                wkSheet.SetValue(rowIndex, 2, blockRow.BlockName)
                wkSheet.SetValue(rowIndex, 3, blockRow.BlockType)
                wkSheet.SetValue(rowIndex, 4, blockRow.UserDefinitions)
                ' Mirrors the header condition, so data never lands in columns that have no
                ' header.
                If _app.IsConnected Then
                    wkSheet.SetValue(rowIndex, 5, blockRow.RamStrategy)
                    wkSheet.SetValue(rowIndex, 6, blockRow.RamUserDescription)
                    wkSheet.SetValue(rowIndex, 7, blockRow.FlashStrategy)
                    wkSheet.SetValue(rowIndex, 8, blockRow.FlashUserDescription)
                End If
                wkSheet.SetValue(rowIndex, 9, blockRow.FileStrategy)
                wkSheet.SetValue(rowIndex, 10, blockRow.FileUserDescription)
                rowIndex += 1
            End If
        Next

        ' Autofit the columns
        wkSheet.Column(1).AutoFit()
        ' AutoFit runs after all values are written so widths account for the data rows.
        wkSheet.Column(2).AutoFit()
        wkSheet.Column(3).AutoFit()
        wkSheet.Column(4).AutoFit()
        ' A disconnected export hides the four RAM/Flash columns; the settings loop below can only
        ' keep them hidden, since its visibility tests are OR-ed with Not IsConnected.
        If _app.IsConnected Then
            wkSheet.Column(5).AutoFit()
            wkSheet.Column(6).AutoFit()
            wkSheet.Column(7).AutoFit()
            wkSheet.Column(8).AutoFit()
        Else
            wkSheet.Column(5).Hidden = True
            wkSheet.Column(6).Hidden = True
            wkSheet.Column(7).Hidden = True
            wkSheet.Column(8).Hidden = True
        End If
        wkSheet.Column(9).AutoFit()
        wkSheet.Column(10).AutoFit()
        ' Applies the user's saved column choices from the on-screen view, keyed by the enum
        ' member name; a missing key counts as visible. Columns 1 to 3 have no enum case and are
        ' never hidden here.
        For Each itm As AppConfigController.MainColumns In [Enum].GetValues(GetType(AppConfigController.MainColumns))
            Dim columnVisible As Boolean = True
            ' Example: if MainColumnsDisplayed has "File_Input" = False, column 9 (File Strategy)
            ' is hidden even though it was autofitted above.
            If Basler.ConfigSettings.UserSettings.Get().AppConfigView.MainColumnsDisplayed.ContainsKey(itm.ToString) Then
                columnVisible = Basler.ConfigSettings.UserSettings.Get().AppConfigView.MainColumnsDisplayed.Item(itm.ToString)
            End If
            Select Case itm
                Case AppConfigController.MainColumns.File_Input
                    wkSheet.Column(9).Hidden = Not columnVisible
                Case AppConfigController.MainColumns.File_User_Description
                    wkSheet.Column(10).Hidden = Not columnVisible
                Case AppConfigController.MainColumns.Flash_Input
                    ' Flash and RAM columns stay hidden when disconnected even if the setting says
                    ' visible.
                    wkSheet.Column(7).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.MainColumns.Flash_User_Description
                    wkSheet.Column(8).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.MainColumns.RAM_Input
                    wkSheet.Column(5).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.MainColumns.RAM_User_Description
                    wkSheet.Column(6).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.MainColumns.User_Definitions
                    wkSheet.Column(4).Hidden = Not columnVisible
            End Select
        Next
        ' Wrap the header text and freeze the panes
        wkSheet.Cells(1, 1, 1, 10).Style.WrapText = True
        ' Freezes everything above row 2, so the header row stays in view while scrolling.
        wkSheet.View.FreezePanes(2, 1)

    End Sub

    ' Add the I/O to the 
    ' configuration view page
    Private Sub AddPorts(ByVal wkSheet As ExcelWorksheet)
        ' Header section
        Dim rowIndex As Integer = 1
        ' Same layout pattern as the Blocks sheet with 16 columns: six always-present identity
        ' columns, seven connected-only RAM/Flash columns (7 to 13) and three File columns (14 to
        ' 16).
        wkSheet.Cells(rowIndex, 1).Value = ml_string(1380, "Block Number")
        wkSheet.Cells(rowIndex, 2).Value = ml_string(1141, "Block Name")
        wkSheet.Cells(rowIndex, 3).Value = ml_string(260, "Port Name")
        wkSheet.Cells(rowIndex, 4).Value = ml_string(231, "Port Number")
        wkSheet.Cells(rowIndex, 5).Value = ml_string(232, "Port Type")
        wkSheet.Cells(rowIndex, 6).Value = ml_string(585, "User Definitions")
        ' Headers for columns 7 to 13 exist only when connected, matching the data writes and the
        ' hiding below.
        If _app.IsConnected Then
            wkSheet.Cells(rowIndex, 7).Value = ml_string(1274, "RAM Value")
            wkSheet.Cells(rowIndex, 8).Value = String.Format(ml_string(1384, "RAM Assignment{0}({1})"), Environment.NewLine, _app.RAMConfigName)
            wkSheet.Cells(rowIndex, 9).Value = ml_string(1270, "RAM User Description")
            wkSheet.Cells(rowIndex, 10).Value = ml_string(1385, "RAM Mod By")
            wkSheet.Cells(rowIndex, 11).Value = String.Format(ml_string(1386, "Flash Assignment{0}({1})"), Environment.NewLine, _app.FlashConfigName)
            wkSheet.Cells(rowIndex, 12).Value = ml_string(1271, "Flash User Description")
            wkSheet.Cells(rowIndex, 13).Value = ml_string(1387, "Flash Mod By")
        End If
        ' The File columns are always written, because the File data comes from the Settings
        ' configuration and does not need a connection.
        wkSheet.Cells(rowIndex, 14).Value = String.Format(ml_string(1388, "File Assignment{0}({1})"), Environment.NewLine, _app.FileConfigName)
        wkSheet.Cells(rowIndex, 15).Value = ml_string(1272, "File User Description")
        wkSheet.Cells(rowIndex, 16).Value = ml_string(1389, "File Mod By")
        rowIndex += 1

        ' Body
        For Each blockName In VisibleBlocks
            ' Rows are grouped by block in VisibleBlocks order, and within a block they keep the
            ' order in which LoadData added them: inputs first, then outputs.
            For Each ioRow As AppConfigViewDataSet.PortRow In WorkingData.Port.Where(Function(pRow) pRow.BlockName = blockName)
                wkSheet.SetValue(rowIndex, 1, ioRow.BlockNumber)
                wkSheet.SetValue(rowIndex, 2, ioRow.BlockName)
                ' Picks between the two names that LoadData stored for every port, following
                ' ShowShortAssignmentNames.
                wkSheet.SetValue(rowIndex, 3, If(ShowShortAssignmentNames, ioRow.ShortPortName, ioRow.PortName))
                wkSheet.SetValue(rowIndex, 4, ioRow.PortNumber)
                wkSheet.SetValue(rowIndex, 5, Types.GetFormattedPortType(ioRow.PortType))
                wkSheet.SetValue(rowIndex, 6, ioRow.UserDefinitions)
                ' Seven RAM/Flash values, filled only when connected; LoadData left them as empty
                ' strings in any case.
                If _app.IsConnected Then
                    wkSheet.SetValue(rowIndex, 7, ioRow.RamValue)
                    wkSheet.SetValue(rowIndex, 8, ioRow.RamAssignment)
                    wkSheet.SetValue(rowIndex, 9, ioRow.RamUserDescription)
                    wkSheet.SetValue(rowIndex, 10, ioRow.RamModifiedBy)
                    wkSheet.SetValue(rowIndex, 11, ioRow.FlashAssignment)
                    wkSheet.SetValue(rowIndex, 12, ioRow.FlashUserDescription)
                    wkSheet.SetValue(rowIndex, 13, ioRow.FlashModifiedBy)
                End If
                wkSheet.SetValue(rowIndex, 14, ioRow.FileAssignment)
                wkSheet.SetValue(rowIndex, 15, ioRow.FileUserDescription)
                wkSheet.SetValue(rowIndex, 16, ioRow.FileModifiedBy)
                rowIndex += 1
            Next
        Next

        ' Autofit the columns
        wkSheet.Column(1).AutoFit()
        wkSheet.Column(2).AutoFit()
        wkSheet.Column(3).AutoFit()
        wkSheet.Column(4).AutoFit()
        wkSheet.Column(5).AutoFit()
        wkSheet.Column(6).AutoFit()
        ' Columns 7 to 13 are sized when connected and hidden otherwise, the same rule as columns
        ' 5 to 8 on the Blocks sheet.
        If _app.IsConnected Then
            wkSheet.Column(7).AutoFit()
            wkSheet.Column(8).AutoFit()
            wkSheet.Column(9).AutoFit()
            wkSheet.Column(10).AutoFit()
            wkSheet.Column(11).AutoFit()
            wkSheet.Column(12).AutoFit()
            wkSheet.Column(13).AutoFit()
        Else
            wkSheet.Column(7).Hidden = True
            wkSheet.Column(8).Hidden = True
            wkSheet.Column(9).Hidden = True
            wkSheet.Column(10).Hidden = True
            wkSheet.Column(11).Hidden = True
            wkSheet.Column(12).Hidden = True
            wkSheet.Column(13).Hidden = True
        End If
        wkSheet.Column(14).AutoFit()
        wkSheet.Column(15).AutoFit()
        wkSheet.Column(16).AutoFit()
        ' Applies the saved port-column choices in the same way as the Blocks sheet; each
        ' connected-only column also stays hidden while disconnected. Columns 1 to 5 have no enum
        ' case and are never hidden.
        For Each itm As AppConfigController.IOColumns In [Enum].GetValues(GetType(AppConfigController.IOColumns))
            Dim columnVisible As Boolean = True
            ' A key missing from PortColumnsDisplayed leaves the column visible.
            If Basler.ConfigSettings.UserSettings.Get().AppConfigView.PortColumnsDisplayed.ContainsKey(itm.ToString) Then
                columnVisible = Basler.ConfigSettings.UserSettings.Get().AppConfigView.PortColumnsDisplayed.Item(itm.ToString)
            End If
            Select Case itm
                Case AppConfigController.IOColumns.File_Input
                    wkSheet.Column(14).Hidden = Not columnVisible
                Case AppConfigController.IOColumns.File_User_Description
                    wkSheet.Column(15).Hidden = Not columnVisible
                Case AppConfigController.IOColumns.Flash_Input
                    ' Example: when connected and Flash_Input is marked False, column 11 is
                    ' hidden; when disconnected it is hidden whatever the setting says.
                    wkSheet.Column(11).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.Flash_User_Description
                    wkSheet.Column(12).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.Mod_File
                    wkSheet.Column(16).Hidden = Not columnVisible
                Case AppConfigController.IOColumns.Mod_Flash
                    wkSheet.Column(13).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.Mod_RAM
                    wkSheet.Column(10).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.RAM_Input
                    wkSheet.Column(8).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.RAM_User_Description
                    wkSheet.Column(9).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.RAM_Value
                    wkSheet.Column(7).Hidden = Not columnVisible OrElse Not _app.IsConnected
                Case AppConfigController.IOColumns.User_Definitions
                    wkSheet.Column(6).Hidden = Not columnVisible
            End Select
        Next
        ' Wrap the header text and freeze the panes
        wkSheet.Cells(1, 1, 1, 16).Style.WrapText = True
        ' Header wrapping covers all 16 columns, and the freeze keeps row 1 fixed as on the Blocks
        ' sheet.
        wkSheet.View.FreezePanes(2, 1)

    End Sub

    ''' <summary>
    ''' Gets the assignment of an input.
    ''' </summary>
    ''' <param name="port">The port.</param>
    ''' <param name="config">The config.</param>
    ''' <returns>System.String.</returns>
    Private Function GetInputAssignment(ByVal port As IBlockIO, ByVal config As ConfigType) As String
        ' The result stays the localized "Not assigned" unless a fixed value or a valid output
        ' reference is found below.
        Dim returnVal As String = ml_string(1390, "Not assigned")
        ' Only binary and analog inputs can carry an assignment; LoadData calls this only for
        ' those two types, so the exception guards against other callers.
        If port.Type <> PortType.BinaryInput AndAlso port.Type <> PortType.AnalogInput Then
            Throw New InvalidOperationException(String.Format("method is not valid for {0} ports", port.Type))
        End If

        ' Don't show assignment if logic is not active in the given configuration
        If port.IsAssigned(config) Then
            ' Show assignment
            Using inputAssignment As Assignment = port.get_Assignment(config)
                ' A port can report itself as assigned and still return no Assignment object; in
                ' that case the default text is returned.
                If inputAssignment IsNot Nothing Then
                    Select Case inputAssignment.Type
                        Case AssignmentType.FixedValue
                            ' A fixed value is shown as its own string form. Assignment types
                            ' other than FixedValue and PortReference keep the default text.
                            returnVal = inputAssignment.ToString()
                        Case AssignmentType.PortReference
                            ' Only show assignment if the referenced block is active in the given config
                            Dim b As IBlock = _app.BlockList.GetBlock(inputAssignment.BlockName)
                            ' The reference is shown only if the named block exists, the
                            ' referenced port is a binary output, and that block is active in the
                            ' same configuration; otherwise "Not assigned" remains.
                            If b IsNot Nothing AndAlso inputAssignment.PortType = PortType.BinaryOutput AndAlso b.get_IsAssigned(config) Then
                                ' The referenced output is looked up by its number on the source
                                ' block, and its short or full name is returned according to
                                ' ShowShortAssignmentNames.
                                Dim o As IBlockIO = b.GetOutput(inputAssignment.PortNumber)
                                If ShowShortAssignmentNames Then
                                    returnVal = o.ShortName
                                Else
                                    returnVal = o.Name
                                End If
                            End If
                    End Select
                End If
            End Using
        End If

        ' Never returns Nothing or an empty string from this method's own logic; the fallback is
        ' the localized default.
        Return returnVal
    End Function

    ''' <summary>
    ''' Gets the user description of an input.
    ''' </summary>
    ''' <param name="port">The port.</param>
    ''' <param name="config">The config.</param>
    ''' <returns>System.String.</returns>
    Private Function GetInputUserDescription(ByVal port As IBlockIO, ByVal config As ConfigType) As String
        ' Returns an empty string when the port is not assigned in the given configuration.
        Dim returnVal As String = String.Empty
        ' Called for every port type, including outputs; only binary inputs can have their
        ' description replaced below.
        If port.IsAssigned(config) Then
            ' Show user description
            returnVal = port.get_UserDescription(config)
            ' With ShowOutputUserDescriptions on, a binary input wired to an output shows that
            ' output's description instead of its own.
            If port.Type = PortType.BinaryInput AndAlso ShowOutputUserDescriptions Then
                Using inputAssignment As Assignment = port.get_Assignment(config)
                    If inputAssignment IsNot Nothing Then
                        Select Case inputAssignment.Type
                            Case AssignmentType.PortReference
                                ' Only show assignment if the referenced block is active in the given config
                                Dim b As IBlock = _app.BlockList.GetBlock(inputAssignment.BlockName)
                                ' Uses the same checks as GetInputAssignment: the block exists,
                                ' the port is a binary output, and the block is active in this
                                ' configuration. If any check fails, the input's own description
                                ' is kept.
                                If b IsNot Nothing AndAlso inputAssignment.PortType = PortType.BinaryOutput AndAlso b.get_IsAssigned(config) Then
                                    returnVal = b.GetOutput(inputAssignment.PortNumber).get_UserDescription(config)
                                End If
                        End Select
                    End If
                End Using
            End If
        End If

        Return returnVal
    End Function

    ''' <summary>
    ''' Loads the data.
    ''' </summary>
    Private Sub LoadData()

        ' Fills WorkingData with one Block row for each included block and one Port row for each
        ' of its ports; AddBlocks and AddPorts read only these rows, never the device directly.
        Using log.VerboseCall()

            ' Setup array of Blocks
            Dim acView = _app.Device.GetACTViewUtils()

            ' Customize
            acView.PropagateOutputDescriptions = ShowOutputUserDescriptions
            ' Both flags are copied onto the view utilities before their BlockList is iterated.
            acView.ShowEngineeringUnits = ShowEngineerUnits

            ' Iterate blocks
            For Each b As IBlock In acView.BlockList
                ' Nothing entries in the block list are skipped.
                If b IsNot Nothing Then
                    ' Show blocks that are assigned to something
                    If _app.IsConnected Then
                        ' Connected to a device, check for assignment
                        ' in any configuration
                        If Not b.get_IsAssigned(ConfigType.Settings) AndAlso
                            Not b.get_IsAssigned(ConfigType.Running) AndAlso
                            Not b.get_IsAssigned(ConfigType.Default) Then
                            ' When connected, a block is included if it is active in any of the
                            ' Settings (file), Running (RAM) or Default (flash) configurations.
                            Continue For
                        End If
                    Else
                        ' Not connected, only add if assigned
                        ' in the settings file
                        If Not b.get_IsAssigned(ConfigType.Settings) Then
                            ' When disconnected, only the Settings configuration is checked.
                            Continue For
                        End If
                    End If

                    ' Show Block even if ports are not assigned
                    Dim blockRow As AppConfigViewDataSet.BlockRow = WorkingData.Block.NewBlockRow()
                    ' Every string column is first set to empty, so the sheet writers always read
                    ' a string rather than a null column value, even for configurations where the
                    ' block is inactive.
                    With blockRow
                        .BlockName = b.BlockName
                        .BlockNumber = b.BlockNumber
                        .BlockType = b.BlockType
                        .UserDefinitions = b.UserDefinitions.ToString()
                        .FileStrategy = String.Empty
                        .FileUserDescription = String.Empty
                        .RamStrategy = String.Empty
                        .RamUserDescription = String.Empty
                        .FlashStrategy = String.Empty
                        .FlashUserDescription = String.Empty
                        If (b.get_IsAssigned(ConfigType.Settings)) Then
                            ' The execution strategy is written as four uppercase hex digits; for
                            ' example, a value of 26 becomes "Exe=0x001A".
                            .FileStrategy = "Exe=0x" & b.get_ExecutionStrategy(ConfigType.Settings).ToString("X4")
                            .FileUserDescription = b.get_UserDescription(ConfigType.Settings)
                        End If
                        ' RAM comes from the Running configuration and Flash from the Default
                        ' configuration, and each is filled only when the block is active there.
                        If _app.IsConnected Then
                            If (b.get_IsAssigned(ConfigType.Running)) Then
                                .RamStrategy = "Exe=0x" & b.get_ExecutionStrategy(ConfigType.Running).ToString("X4")
                                .RamUserDescription = b.get_UserDescription(ConfigType.Running)
                            End If
                            If (b.get_IsAssigned(ConfigType.Default)) Then
                                .FlashStrategy = "Exe=0x" & b.get_ExecutionStrategy(ConfigType.Default).ToString("X4")
                                .FlashUserDescription = b.get_UserDescription(ConfigType.Default)
                            End If
                        End If
                    End With
                    ' The row is added before its ports are processed, so a block still appears
                    ' even if it has no ports.
                    WorkingData.Block.Rows.Add(blockRow)

                    ' Show ports that are assigned to something
                    For Each port As IBlockIO In (From input In CType(b, Block).get_InputList(True) Select CType(input, IBlockIO)).Union(From output In CType(b, Block).get_OutputList(True) Select output)
                        ' Every port from the combined input and output lists gets a row whatever
                        ' its assignment state; Union also drops duplicate entries between the two
                        ' lists.
                        Dim ioRow As AppConfigViewDataSet.PortRow = WorkingData.Port.NewPortRow
                        With ioRow
                            .BlockName = b.BlockName
                            .BlockNumber = b.BlockNumber
                            .PortName = port.Name
                            .ShortPortName = port.ShortName
                            .DataTypeString = port.DataTypeString
                            .PortNumber = port.IoNumber
                            .PortType = port.Type
                            .UserDefinitions = port.UserDefinitions.ToString()
                            ' As with blocks, all string columns start empty so that inactive
                            ' configurations export as blank cells.
                            .FileAssignment = String.Empty
                            .FileModifiedBy = String.Empty
                            .FileUserDescription = String.Empty
                            .RamAssignment = String.Empty
                            .RamModifiedBy = String.Empty
                            .RamValue = String.Empty
                            .RamUserDescription = String.Empty
                            .FlashAssignment = String.Empty
                            .FlashModifiedBy = String.Empty
                            .FlashUserDescription = String.Empty

                            ' The File columns depend on the block being active in Settings;
                            ' assignment and initials apply only to inputs, while the description
                            ' is fetched for every port.
                            If b.get_IsAssigned(ConfigType.Settings) Then
                                ' This restriction matters because GetInputAssignment throws for
                                ' any other port type.
                                If port.Type = PortType.BinaryInput OrElse port.Type = PortType.AnalogInput Then
                                    .FileAssignment = GetInputAssignment(port, ConfigType.Settings)
                                    .FileModifiedBy = port.get_Initials(ConfigType.Settings)
                                End If
                                ' Outputs also get a description here; GetInputAssignment itself
                                ' is never called for them.
                                .FileUserDescription = GetInputUserDescription(port, ConfigType.Settings)
                            End If

                            If _app.IsConnected Then
                                ' Outputs take the empty branch, so their RAM and Flash assignment
                                ' and initials stay empty.
                                If port.Type = PortType.BinaryOutput OrElse port.Type = PortType.AnalogOutput Then
                                    ' Leave out the input assignment for outputs
                                Else
                                    ' Input assignments are read per configuration even when the
                                    ' block is inactive there; GetInputAssignment then relies on
                                    ' the port's own IsAssigned check.
                                    If port.Type = PortType.BinaryInput OrElse port.Type = PortType.AnalogInput Then
                                        .RamAssignment = GetInputAssignment(port, ConfigType.Running)
                                        .RamModifiedBy = port.get_Initials(ConfigType.Running)
                                        .FlashAssignment = GetInputAssignment(port, ConfigType.Default)
                                        .FlashModifiedBy = port.get_Initials(ConfigType.Default)
                                    End If
                                End If
                                ' The RAM value and RAM description are filled only when the block
                                ' is active in Running.
                                If b.get_IsAssigned(ConfigType.Running) Then
                                    ' Fill out RAM columns if block is in RAM
                                    .RamUserDescription = GetInputUserDescription(port, ConfigType.Running)
                                    ' The live value comes from the port's RamValue; its text form
                                    ' may depend on ShowEngineeringUnits, which was set on the
                                    ' view utilities above.
                                    .RamValue = port.RamValue.StringValue
                                End If
                                If b.get_IsAssigned(ConfigType.Default) Then
                                    ' Fill out Flash columns if block is in Flash
                                    .FlashUserDescription = GetInputUserDescription(port, ConfigType.Default)
                                End If
                            End If
                        End With
                        ' Rows are added in iteration order, which sets their order within each
                        ' block on the Ports sheet.
                        WorkingData.Port.Rows.Add(ioRow)
                    Next
                End If
            Next

            ' Marks all added rows as unchanged; the export only reads them afterwards.
            WorkingData.AcceptChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Standard dispose pattern: releases the owned dataset once and clears the field, so repeated
    ''' calls do nothing more.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _workingDataSet IsNot Nothing Then
                    _workingDataSet.Dispose()
                    _workingDataSet = Nothing
                End If

            End If
        End If
        ' Set even when disposing is False, so later calls skip the cleanup.
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Disposes the managed dataset; the class has no finalizer, so cleanup happens only through
    ''' this call.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Me.Dispose(True)
    End Sub
#Region " IDisposable Support "
    ''' <summary>
    ''' Guards Dispose(Boolean) so that the dataset is released at most once.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

#End Region

#End Region

End Class
