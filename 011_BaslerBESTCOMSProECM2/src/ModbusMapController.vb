' Builds a Modbus address map for the configured logic blocks and shows it either as a report
' bound to the view or as an Excel workbook. LoadModbusData reads the ModbusMapping table and
' keeps the rows whose block number and version match a block in the application's block list. It
' turns each matched port into a ModbusData row, split into registers and coils. GenerateReport
' reshapes those rows into a flat parent/child list of BlockData nodes for the view, while
' ExportAsSpreadsheet writes them to two worksheets. The _config field is set once at
' initialization and selects which configuration every port description and assignment lookup
' reads.
Imports System.IO
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports OfficeOpenXml

''' <summary>
''' Modbus Map Controller class
''' </summary>
Public Class ModbusMapController
	Inherits BaseDataController

	#Region "Private Members"

	''' <summary>
	''' Configuration passed to every get_ call on ports and blocks; stays OP unless the application
	''' is connected when the controller initializes.
	''' </summary>
	Private _config As ConfigType = ConfigType.OP
	Private _view As ModbusMapView

	#End Region

	''' <summary>
	''' Initializes the controller and loads the report.
	''' </summary>
	''' <param name="app">Current Application </param>
	Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
		MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)

		' Must be set before RefreshReport runs, because RefreshReport binds the report into
		' _view.
		_view = TryCast(View, ModbusMapView)

		' Switches to Edit before the first report is built, so the first load already reads
		' descriptions and assignments from the edit configuration.
		If app.IsConnected Then
			_config = ConfigType.Edit
		End If

		' Reopens the database and rebuilds the whole report; later refreshes go through the same
		' path.
		RefreshReport()
	End Sub

	''' <summary>
	''' Register and Coil keep the default enum values 0 and 1, which the literal 0 and 1 filters in
	''' LoadModbusData depend on.
	''' </summary>
	Private Enum ModbusFieldType
		Register
		Coil
	End Enum

	''' <summary>
	''' One mapped port: where it lives (block, port number and type), its Modbus address, and the
	''' description and assignment text resolved for _config.
	''' </summary>
	Private Class ModbusData
		Public Property BlockNumber As Integer
		Public Property BlockName As String
		Public Property PortName As String
		Public Property PortNumber As Integer
		Public Property PortType As PortType
		Public Property Description As String
		Public Property Assignment As String
		Public Property ModbusAddress As Integer?
		Public Property ModbusType As ModbusFieldType
	End Class

	''' <summary>
	''' One node of the report tree; ParentID points at the ID of another node, and 0 marks the two
	''' roots.
	''' </summary>
	Friend Class BlockData
		Public Property ParentID As Integer
		Public Property ID As Integer
		Public Property Name As String
		Public Property Description As String
		Public Property ModbusAddress As Integer?
		Public Property Assignment As String
	End Class

	''' <summary>
	''' Generates a Microsoft Excel file that caontains the Modbus Mapping information.
	''' </summary>
	Friend Sub ExportAsSpreadsheet()
		Dim filter As String = MLString.ml_string(659, "Excel Files (*.xlsx)|*.xlsx")
		Dim fileDialogArgs As New FileUtils.FileDialogArguments() With {.Filter = filter}
		Dim strSaveFile As String = String.Empty

		' Show the dialog to set your file name and save path.
		If FileUtils.ShowSaveFileDialog(fileDialogArgs) = DialogResult.OK Then
			strSaveFile = fileDialogArgs.FileName
		End If

		' An empty name means the dialog was cancelled, so nothing is written.
		If Not String.IsNullOrEmpty(strSaveFile) Then
			Dim fiModbusData As New FileInfo(strSaveFile)
			' If the file exists, delete it.
			If fiModbusData.Exists Then
				Try
					fiModbusData.Delete()
					' A new FileInfo is created because the old instance still holds the cached
					' state from before the delete.
					fiModbusData = New FileInfo(strSaveFile)
				Catch ex As Exception
					MessageBox.Show(String.Format("An error was generated trying to delete {0},", strSaveFile), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return
				End Try
			End If

			' The existing file is deleted first, so the package starts from an empty workbook and
			' adding the two sheets cannot clash with sheets already in the file.
			Using pckModbusData As New ExcelPackage(fiModbusData)
				Dim wsRegisters As ExcelWorksheet = pckModbusData.Workbook.Worksheets.Add(MLString.ml_string(630, "Registers"))
				Dim wsCoils As ExcelWorksheet = pckModbusData.Workbook.Worksheets.Add(MLString.ml_string(631, "Coils"))
				' Row 1 of each sheet holds the five column headers; data starts at row 2.
				Dim rowCount = 1

				wsRegisters.Cells(rowCount, 1).Value = MLString.ml_string(660, "Block")
				wsRegisters.Cells(rowCount, 2).Value = MLString.ml_string(661, "Port")
				wsRegisters.Cells(rowCount, 3).Value = MLString.ml_string(624, "Modbus Address")
				wsRegisters.Cells(rowCount, 4).Value = MLString.ml_string(305, "Description")
				wsRegisters.Cells(rowCount, 5).Value = MLString.ml_string(304, "Assignment")

				wsCoils.Cells(rowCount, 1).Value = MLString.ml_string(660, "Block")
				wsCoils.Cells(rowCount, 2).Value = MLString.ml_string(661, "Port")
				wsCoils.Cells(rowCount, 3).Value = MLString.ml_string(624, "Modbus Address")
				wsCoils.Cells(rowCount, 4).Value = MLString.ml_string(305, "Description")
				wsCoils.Cells(rowCount, 5).Value = MLString.ml_string(304, "Assignment")

				' A single load feeds both sheets, so registers and coils come from the same
				' database snapshot.
				Dim modbusData = LoadModbusData()
				rowCount = 2
				For Each dataRow In modbusData.Where(Function(ByVal value As ModbusData)
														  Return value.ModbusType = ModbusFieldType.Register
													  End Function).Select(Function(ByVal value As ModbusData) value)
					wsRegisters.Cells(rowCount, 1).Value = dataRow.BlockName
					wsRegisters.Cells(rowCount, 2).Value = dataRow.PortName
					wsRegisters.Cells(rowCount, 3).Value = dataRow.ModbusAddress
					wsRegisters.Cells(rowCount, 4).Value = dataRow.Description
					wsRegisters.Cells(rowCount, 5).Value = dataRow.Assignment
					rowCount += 1
				Next

				' Restarts at row 2 because the coil sheet has its own row numbering under its
				' header.
				rowCount = 2
				For Each dataRow As ModbusData In modbusData.Where(Function(ByVal value As ModbusData)
																		Return value.ModbusType = ModbusFieldType.Coil
																	End Function).Select(Function(ByVal value As ModbusData) value)
					wsCoils.Cells(rowCount, 1).Value = dataRow.BlockName
					wsCoils.Cells(rowCount, 2).Value = dataRow.PortName
					wsCoils.Cells(rowCount, 3).Value = dataRow.ModbusAddress
					wsCoils.Cells(rowCount, 4).Value = dataRow.Description
					wsCoils.Cells(rowCount, 5).Value = dataRow.Assignment
					rowCount += 1
				Next

				' Columns are sized only after all rows are written, so the widths fit the longest
				' value.
				wsRegisters.Column(1).AutoFit()
				wsRegisters.Column(2).AutoFit()
				wsRegisters.Column(3).AutoFit()
				wsRegisters.Column(4).AutoFit()
				wsRegisters.Column(5).AutoFit()

				wsCoils.Column(1).AutoFit()
				wsCoils.Column(2).AutoFit()
				wsCoils.Column(3).AutoFit()
				wsCoils.Column(4).AutoFit()
				wsCoils.Column(5).AutoFit()

				pckModbusData.Save()
			End Using
		End If
	End Sub

	''' <summary>
	''' Update the report.
	''' </summary>
	Friend Sub RefreshReport()
		' GenerateReport returns the full tree list, and the view binds it in one call.
		_view.BindReport(GenerateReport())
	End Sub


	''' <summary>
	''' Show the Page Setup Dialog
	''' </summary>
	Friend Sub ShowPageSetupDialog()
		' Assumes the view is a Form so it can own the modal dialog.
		PageSetupDialog.ShowDialog(CType(View, Form))
	End Sub

	''' <summary>
	''' Show Print Preview
	''' </summary>
	Friend Sub ShowPrintPreview()
		App.ProcessShellCommand(ShellCommands.Command.ecmPrintPreview, Nothing)
	End Sub

	''' <summary>
	''' Generate the report data.
	''' </summary>
	''' <returns>A list of report data.</returns>
	Private Function GenerateReport() As IEnumerable(Of BlockData)
		Dim registerRoot As String = MLString.ml_string(630, "Registers")
		Dim coilRoot As String = MLString.ml_string(631, "Coils")
		Dim reportData As New List(Of BlockData)()
		' Maps block numbers to names for the block-level nodes. Every block number in modbusData
		' came from a join with App.BlockList, so the lookups below find a key.
		Dim blockNames = (From block As IBlock In App.BlockList Select block).ToDictionary(Of Integer, String)(Function(block) block.BlockNumber, Function(block) block.BlockName)
		Dim modbusData As IEnumerable(Of ModbusData) = LoadModbusData()

		' Two fixed roots, ID 1 for registers and ID 2 for coils; ParentID 0 marks them as top
		' level.
		reportData.Add(New BlockData() With {.Name = registerRoot, .ID = 1, .ParentID = 0, .ModbusAddress = Nothing})
		reportData.Add(New BlockData() With {.Name = coilRoot, .ID = 2, .ParentID = 0, .ModbusAddress = Nothing})

		' Distinct gives one block node per block, even though the block appears on many register
		' rows.
		For Each blkNumber In modbusData.Where(Function(ByVal value As ModbusData)
												   Return value.ModbusType = ModbusFieldType.Register
											   End Function).Select(Of Integer)(Function(ByVal value As ModbusData)
																					Return value.BlockNumber
																				End Function).Distinct()

			' A register block node uses the plain block number as its ID, so its register ports
			' can point at it.
			reportData.Add(New BlockData() With {.ParentID = 1, .ID = blkNumber, .Name = blockNames(blkNumber)})
		Next

		For Each dataRow As ModbusData In modbusData.Where(Function(ByVal value As ModbusData)
															   Return value.ModbusType = ModbusFieldType.Register
														   End Function).Select(Function(ByVal value As ModbusData) value)

			' Port ID is BlockNumber*10000 + PortType*1000 + PortNumber; for block 5, a PortType
			' value of 1 and port 7 it is 50000 + 1000 + 7 = 51007. Its parent is the register
			' block node, whose ID is the block number.
			reportData.Add(New BlockData() With {.ParentID = dataRow.BlockNumber,
											  .ID = dataRow.BlockNumber * 10000 + dataRow.PortType * 1000 + dataRow.PortNumber,
											  .Name = dataRow.PortName,
											  .ModbusAddress = dataRow.ModbusAddress,
											  .Description = dataRow.Description,
											  .Assignment = dataRow.Assignment})
		Next

		For Each blkNumber In modbusData.Where(Function(ByVal value As ModbusData)
												   Return value.ModbusType = ModbusFieldType.Coil
											   End Function).Select(Of Integer)(Function(value As ModbusData)
																					Return value.BlockNumber
																				End Function).Distinct()
			' A coil block node negates the block number so it cannot share an ID with the
			' register node of the same block; block 5 becomes -5 under root 2.
			reportData.Add(New BlockData() With {.ParentID = 2, .ID = -blkNumber, .Name = blockNames(blkNumber)})
		Next

		For Each dataRow As ModbusData In modbusData.Where(Function(ByVal value As ModbusData)
															   Return value.ModbusType = ModbusFieldType.Coil
														   End Function).Select(Function(ByVal value As ModbusData) value)
			' A coil port points at the negated block ID, so it nests under the coil branch rather
			' than the register branch.
			reportData.Add(New BlockData() With {.ParentID = -dataRow.BlockNumber,
											  .ID = dataRow.BlockNumber * 10000 + dataRow.PortType * 1000 + dataRow.PortNumber,
											  .Name = dataRow.PortName,
											  .ModbusAddress = dataRow.ModbusAddress,
											  .Description = dataRow.Description,
											  .Assignment = dataRow.Assignment})
		Next

		Return reportData

	End Function

	''' <summary>
	''' Get the description of the port.
	''' </summary>
	''' <param name="port">Port information</param>
	''' <returns>Description of the port</returns>
	Private Function GetPortDescription(ByVal port As IBlockIO) As String
		Dim strDescription As String = String.Empty
		Dim outputPort As IBlockIO = Nothing
		Dim block As IBlock = Nothing

		If port IsNot Nothing Then
			' Defaults to the port's own user description; stays empty when port is Nothing.
			strDescription = port.get_UserDescription(_config)
			' if spare input is assigned to an output, then output description
			If port.Type = PortType.ip AndAlso port.IsAssigned(_config) Then
				' For an assigned input, the assignment object is disposed when the block ends.
				Using _assignment = port.get_Assignment(_config)
					If _assignment IsNot Nothing Then
						Select Case _assignment.Type

							Case AssignmentType.ExternalLogic
								block = App.BlockList.GetBlock(_assignment.BlockName)
								' The output description is used only when the source block
								' exists, the assignment targets an output port and that block is
								' assigned in _config; otherwise the input's own description is
								' kept.
								If (block IsNot Nothing) AndAlso (_assignment.PortType = PortType.op) AndAlso block.get_IsAssigned(_config) Then
									outputPort = block.GetOutput(_assignment.PortNumber)
									strDescription = outputPort.get_UserDescription(_config)
								End If


						End Select
					End If
				End Using
			End If
		End If

		Return strDescription
	End Function

	''' <summary>
	''' Get the comma delimited list of assignments for the port.
	''' </summary>
	''' <param name="port">Port information</param>
	''' <returns>A comma delimited list of assignments for the port</returns>
	Private Function GetOutputAssignments(ByVal port As IBlockIO) As String
		Dim assignment As String = String.Empty

		If port IsNot Nothing Then
			If port.Type = PortType.op Then
				' Only output ports list links; each link adds its endpoint's IO point name
				' followed by ", ".
				Array.ForEach(port.get_Links(_config).ToArray, Sub(ByVal link As ILink) assignment &= String.Format("{0}, ", link.EndPoint.IOPoint.Name))
			End If
		End If

		' Removes the trailing separator, so links to X and Y give "X, Y"; an input port or an
		' output with no links gives an empty string.
		Return assignment.TrimEnd(","c, " "c)
	End Function

	''' <summary>
	''' Load the modbus data from the database.
	''' </summary>
	''' <returns>The Modbus data.</returns>
	Private Function LoadModbusData() As IEnumerable(Of ModbusData)
		Dim modbusData As New List(Of ModbusData)()
		Using mainDb As New MainDatabase(App.DatabaseFileNamenPath)
			' Every call opens the database and reads the whole mapping table, so each refresh or
			' export sees current data.
			Using dtModbusMap As DataTable = mainDb.GetTable(mainDb.ReadAllDataFromTableCommand("ModbusMapping"))
				' An inner join on block number and version: mapping rows for blocks that are not
				' loaded, or that have a different version, drop out. Distinct keeps each block
				' once however many rows it has.
				Dim filteredBlocks As IEnumerable(Of IBlock) = (From dataRow In dtModbusMap.AsEnumerable
																 Join block In App.BlockList
																 On dataRow.Field(Of Integer)("BlockNumber") Equals block.BlockNumber And
																 dataRow.Field(Of Integer)("BlockVersion") Equals block.Version
																 Select block).Distinct()

				' Rows are appended per block in a fixed order: output registers, input registers,
				' output coils, then input coils.
				For Each blockItem As Block In filteredBlocks
					' Process Registers First
					If dtModbusMap.AsEnumerable().Where(Function(ByVal portDef As DataRow)
															Return portDef.Field(Of Integer)("BlockNumber") = blockItem.BlockNumber And
															portDef.Field(Of Integer)("BlockVersion") = blockItem.Version And
															portDef.Field(Of Integer)("ModbusType") = ModbusFieldType.Register
														End Function).Count > 0 Then
						' Process Output Register
						modbusData.AddRange((From portDef As DataRow In dtModbusMap.AsEnumerable()
											 Join port As IBlockIO In blockItem.OutputList
											 On portDef.Field(Of Integer)("PortNumber") Equals port.IONumber And
											 portDef.Field(Of Integer)("PortType") Equals port.Type
											 Where portDef.Field(Of Integer)("BlockNumber") = blockItem.BlockNumber And
											 portDef.Field(Of Integer)("BlockVersion") = blockItem.Version And
											 portDef.Field(Of Integer)("ModbusType") = 0 ' Register Modbus types
											 Select New ModbusData() With {.BlockNumber = blockItem.BlockNumber,
															 .BlockName = blockItem.BlockName,
															 .PortName = port.ShortName,
															 .PortNumber = port.IONumber,
															 .PortType = port.Type,
															 .Description = GetPortDescription(port),
															 .ModbusAddress = portDef.Field(Of Integer)("ModbusAddress"),
															 .Assignment = GetOutputAssignments(port),
															 .ModbusType = ModbusFieldType.Register}))

						' Process Input Register
						modbusData.AddRange((From portDef As DataRow In dtModbusMap.AsEnumerable()
											 Join port As IBlockIO In blockItem.get_InputList(True)
											 On portDef.Field(Of Integer)("PortNumber") Equals port.IONumber And
											 portDef.Field(Of Integer)("PortType") Equals port.Type
											 Where portDef.Field(Of Integer)("BlockNumber") = blockItem.BlockNumber And
											 portDef.Field(Of Integer)("BlockVersion") = blockItem.Version And
											 portDef.Field(Of Integer)("ModbusType") = 0 ' Register Modbus types
											 Select New ModbusData() With {.BlockNumber = blockItem.BlockNumber,
															 .BlockName = blockItem.BlockName,
															 .PortName = port.ShortName,
															 .PortNumber = port.IONumber,
															 .PortType = port.Type,
															 .Description = GetPortDescription(port),
															 .ModbusAddress = portDef.Field(Of Integer)("ModbusAddress"),
															 .Assignment = CType(port.get_Assignment(_config), Assignment).ToString,
															 .ModbusType = ModbusFieldType.Register}))
					End If

					' The coil queries mirror the register ones, with ModbusType 1. Outputs take
					' their assignment text from GetOutputAssignments, while inputs take it from
					' their Assignment's ToString. Ports that have no mapping row are left out by
					' the join.
					If dtModbusMap.AsEnumerable().Where(Function(ByVal portDef As DataRow)
															Return portDef.Field(Of Integer)("BlockNumber") = blockItem.BlockNumber And
															portDef.Field(Of Integer)("BlockVersion") = blockItem.Version And
															portDef.Field(Of Integer)("ModbusType") = ModbusFieldType.Coil
														End Function).Count > 0 Then

						' Process Output Coil
						modbusData.AddRange((From portDef As DataRow In dtModbusMap.AsEnumerable()
											 Join port As IBlockIO In blockItem.OutputList
											 On portDef.Field(Of Integer)("PortNumber") Equals port.IONumber And
											 portDef.Field(Of Integer)("PortType") Equals port.Type
											 Where portDef.Field(Of Integer)("BlockNumber") = blockItem.BlockNumber And
											 portDef.Field(Of Integer)("BlockVersion") = blockItem.Version And
											 portDef.Field(Of Integer)("ModbusType") = 1 ' Coil Modbus types
											 Select New ModbusData() With {.BlockNumber = blockItem.BlockNumber,
															 .BlockName = blockItem.BlockName,
															 .PortName = port.ShortName,
															 .PortNumber = port.IONumber,
															 .PortType = port.Type,
															 .Description = GetPortDescription(port),
															 .ModbusAddress = portDef.Field(Of Integer)("ModbusAddress"),
															 .Assignment = GetOutputAssignments(port),
															 .ModbusType = ModbusFieldType.Coil}))

						' Process Input Coil
						modbusData.AddRange((From portDef As DataRow In dtModbusMap.AsEnumerable()
											 Join port As IBlockIO In blockItem.get_InputList(True)
											 On portDef.Field(Of Integer)("PortNumber") Equals port.IONumber And
											 portDef.Field(Of Integer)("PortType") Equals port.Type
											 Where portDef.Field(Of Integer)("BlockNumber") = blockItem.BlockNumber And
											 portDef.Field(Of Integer)("BlockVersion") = blockItem.Version And
											 portDef.Field(Of Integer)("ModbusType") = 1 ' Coil Modbus types
											 Select New ModbusData() With {.BlockNumber = blockItem.BlockNumber,
															 .BlockName = blockItem.BlockName,
															 .PortName = port.ShortName,
															 .PortNumber = port.IONumber,
															 .PortType = port.Type,
															 .Description = GetPortDescription(port),
															 .ModbusAddress = portDef.Field(Of Integer)("ModbusAddress"),
															 .Assignment = CType(port.get_Assignment(_config), Assignment).ToString,
															 .ModbusType = ModbusFieldType.Coil}))
					End If
				Next
			End Using
		End Using
		' An empty list comes back when no mapping row matches a loaded block, which leaves the
		' report with only its two roots and the workbook with only headers.
		Return modbusData

	End Function

End Class
