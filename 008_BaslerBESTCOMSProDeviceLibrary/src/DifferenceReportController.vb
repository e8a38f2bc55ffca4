Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports System.Globalization
Imports System.Text
Imports BConfig = Basler.BESTCOMSPro.Device
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns

Friend Class DifferenceReportController
    Implements IDisposable


#Region "Enums"

    Friend Enum DeviceSide
        DeviceLeft
        DeviceRight
    End Enum

    Friend Enum CopyDirection
        CopyLeft
        CopyRight
    End Enum

#End Region

#Region "Fields"

    Private _model As DifferenceReportModel
    Private _view As DifferenceReportView
    ''' <summary>
    ''' This is Nothing until LoadDifferences runs. It is replaced on every load and after each
    ''' save of its side.
    ''' </summary>
    Private _leftDevice As DifferenceReportModel.DeviceData
    Private _rightDevice As DifferenceReportModel.DeviceData

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.DifferenceReportController")
    Private disposedValue As Boolean ' To detect redundant calls

#End Region

#Region "Constructors"

    'Inits a new instance of the DifferenceReportController
    Public Sub New()
    End Sub

#End Region

#Region "Methods"


    ''' <summary>
    ''' Initializes the controller's view and model.
    ''' </summary>
    ''' <param name="view"></param>
    ''' <remarks></remarks>
    Friend Sub Initialize(view As DifferenceReportView)
        ' This must be called before any other member, because every method reaches the view.
        ' Each call replaces the model.
        _view = view
        _model = New DifferenceReportModel
    End Sub
    ''' <summary>
    ''' Shows whether or not a difference can be copied or not.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="fromColumn"></param>
    ''' <param name="rowData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AllowCopy(direction As CopyDirection, fromColumn As String, rowData As DataRow, grid As GridView) As Boolean
        Dim returnValue = False

        ' Below Engineer nothing can be copied. At Engineer and above, the receiving side must
        ' have been loaded from a file, so a side read from a live device never receives
        ' copies.
        Select Case _view.SecurityLevel
            Case Is < SecurityLevel.Engineer

            Case Else
                Select Case direction
                    Case CopyDirection.CopyLeft
                        returnValue = (_leftDevice.ConfigurationType = ConfigType.File)
                    Case CopyDirection.CopyRight
                        returnValue = (_rightDevice.ConfigurationType = ConfigType.File)
                End Select
        End Select

        If (returnValue) Then

            Select Case fromColumn
                Case ConfigDifferences.BlockDifferences.LeftUserDescriptionColumn.ColumnName, ConfigDifferences.BlockDifferences.RightUserDescriptionColumn.ColumnName, ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ColumnName, ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ColumnName
                    returnValue = AllowCopyUserDescription(direction, rowData, grid)
                Case ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName
                    returnValue = TryCast(rowData, ConfigDifferences.PortDifferencesRow).AllowCopyAssignmentRight
                Case ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName
                    returnValue = TryCast(rowData, ConfigDifferences.PortDifferencesRow).AllowCopyAssignmentLeft
                Case Else
                    returnValue = False
            End Select
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Shows whether or not a Copy All Button will be displayed.
    ''' </summary>
    ''' <param name="column"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AllowCopyAll(column As GridColumn) As Boolean

        Dim ReturnValue As Boolean = False

        'Make sure a column is selected and that teh grid has data.
        If column IsNot Nothing AndAlso column.View IsNot Nothing AndAlso column.View.RowCount > 0 Then

            'Determine direction based on column name.
            Dim direction As CopyDirection = CopyDirection.CopyLeft
            ' A left column means the value goes to the right side. Every other column keeps
            ' CopyLeft.
            If (column.FieldName = ConfigDifferences.BlockDifferences.LeftUserDescriptionColumn.ColumnName OrElse column.FieldName = ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ColumnName OrElse column.FieldName = ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName) Then
                direction = CopyDirection.CopyRight
            End If

            'Security Level check.
            Select Case _view.SecurityLevel
                Case Is < SecurityLevel.Engineer

                Case Else
                    Select Case direction
                        Case CopyDirection.CopyLeft
                            ReturnValue = (_leftDevice.ConfigurationType = ConfigType.File)
                        Case CopyDirection.CopyRight
                            ReturnValue = (_rightDevice.ConfigurationType = ConfigType.File)
                    End Select
            End Select

            'Grid row verification.
            If (ReturnValue) Then

                'Do we copy all DIF entries when in Device Grid, or all Block entries in Block Grid.
                If (column.View.IsDetailView) Then

                    ' In the port grid every row belongs to one block, so the first row
                    ' identifies it. That block must also be present in the block table for
                    ' the button to show.
                    Dim row As ConfigDifferences.PortDifferencesRow = TryCast(column.View.GetDataRow(0), ConfigDifferences.PortDifferencesRow)
                    If (row IsNot Nothing) Then

                        Dim blockNumber As Integer = row.BlockNumber
                        Dim blockName As String = row.BlockName

                        Dim blocksQuery As EnumerableRowCollection(Of ConfigDifferences.BlockDifferencesRow) = From b As ConfigDifferences.BlockDifferencesRow In ConfigDifferences.BlockDifferences
                                                                                                               Where b.BlockNumber = blockNumber And b.BlockName = blockName

                        If blocksQuery.Select(Function(b As ConfigDifferences.BlockDifferencesRow) b).FirstOrDefault IsNot Nothing Then

                            Select Case column.FieldName
                                Case ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ColumnName, ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ColumnName
                                    Dim portQuery As EnumerableRowCollection(Of ConfigDifferences.PortDifferencesRow) = From p As ConfigDifferences.PortDifferencesRow In ConfigDifferences.PortDifferences
                                                                                                                        Where p.BlockNumber = blockNumber And p.BlockName = blockName And p.AllowCopyUserDescription

                                    ' One copyable port in the block is enough to offer the
                                    ' button.
                                    ReturnValue = portQuery.Select(Function(port As ConfigDifferences.PortDifferencesRow) port).Any

                                Case ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName
                                    Dim portQuery As EnumerableRowCollection(Of ConfigDifferences.PortDifferencesRow) = From p As ConfigDifferences.PortDifferencesRow In ConfigDifferences.PortDifferences
                                                                                                                        Where p.BlockNumber = blockNumber And p.BlockName = blockName And p.AllowCopyAssignmentRight

                                    ReturnValue = portQuery.Select(Function(port As ConfigDifferences.PortDifferencesRow) port).Any

                                Case ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName
                                    Dim portQuery As EnumerableRowCollection(Of ConfigDifferences.PortDifferencesRow) = From p As ConfigDifferences.PortDifferencesRow In ConfigDifferences.PortDifferences
                                                                                                                        Where p.BlockNumber = blockNumber And p.BlockName = blockName And p.AllowCopyAssignmentLeft

                                    ReturnValue = portQuery.Select(Function(port As ConfigDifferences.PortDifferencesRow) port).Any
                            End Select
                        End If
                    End If

                Else

                    ' In the block grid the button is offered when any block description can
                    ' be copied, whichever block is selected.
                    Dim blocksQuery As EnumerableRowCollection(Of ConfigDifferences.BlockDifferencesRow) = From b As ConfigDifferences.BlockDifferencesRow In ConfigDifferences.BlockDifferences
                                                                                                           Where b.AllowCopyUserDescription
                    ReturnValue = blocksQuery.Select(Function(blk As ConfigDifferences.BlockDifferencesRow) blk).Any
                End If
            End If
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Wrapper for AllowCopy.  Returns true if a '?' should be displayed.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="fromColumn"></param>
    ''' <param name="rowData"></param>
    ''' <param name="grid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AllowQuestion(direction As CopyDirection, fromColumn As String, rowData As DataRow, grid As GridView) As Boolean
        ' portRow is Nothing for block rows. When AllowCopy returns False, the row must
        ' therefore be a port row, or the checks below fail.
        Dim portRow = TryCast(rowData, ConfigDifferences.PortDifferencesRow)
        Dim Allow = Not Me.AllowCopy(direction, fromColumn, rowData, grid)

        ' A '?' is shown only where copying is refused on an assignment column, that side is
        ' assigned, the port is not disabled and the two assignments differ. These are the
        ' cases where GetDisallowedReason has something to explain.
        If (Allow = True) Then
            Allow = Not portRow.PortType = PortType.disabled
            Allow = (Allow AndAlso (fromColumn = ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName OrElse
                      fromColumn = ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName))
            Allow = (Allow AndAlso ((fromColumn = ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName AndAlso portRow.LeftAssigned) OrElse
                     (fromColumn = ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName AndAlso portRow.RightAssigned)))
            Allow = Allow AndAlso portRow.AssignmentDifferenceExists
        End If

        Return Allow

    End Function
    ''' <summary>
    ''' Copies a single value from one side to the other.  This is a wrapper function for all copy single functions below.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="fromColumn"></param>
    ''' <param name="rowData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Copy(direction As CopyDirection, fromColumn As String, rowData As DataRow, grid As GridView) As Boolean
        Dim ReturnValue As Boolean = CopySingleValue(direction, fromColumn, rowData, grid)
        If (ReturnValue) Then
            Dim blockNumber As Integer = -1
            Dim blockName As String = String.Empty
            ' The row must be a PortDifferencesRow in the port grid and a BlockDifferencesRow
            ' in the block grid. The wrong type leaves the With target as Nothing.
            If grid.IsDetailView Then
                With TryCast(rowData, ConfigDifferences.PortDifferencesRow)
                    blockNumber = .BlockNumber
                    blockName = .BlockName
                End With
            Else
                With TryCast(rowData, ConfigDifferences.BlockDifferencesRow)
                    blockNumber = .BlockNumber
                    blockName = .BlockName
                End With
            End If

            ' Flags for the whole block are recomputed after a single copy, because the
            ' block's flags summarise its ports.
            UpdateFlagFields(blockNumber, blockName)
        End If
        Return ReturnValue
    End Function

    Public Function CopyAll(column As GridColumn) As Boolean
        Dim returnValue As Boolean = False
        Dim caption As String = MLString.Ml_string(138, "Copy All Differences")
        Dim message As New Text.StringBuilder
        'Determine copy direction
        Dim direction As CopyDirection = CopyDirection.CopyLeft
        ' Any other column leaves the direction at CopyLeft, and the prompt shows only the
        ' confirmation line.
        Select Case column.Name
            Case _view.colLeftAssignment.Name
                message.AppendLine(MLString.Ml_string(139, "All Assignments for this block will be copied to the opposite side."))
                direction = CopyDirection.CopyRight
            Case _view.colLeftUserDescription.Name
                message.AppendLine(MLString.Ml_string(140, "All Block User Descriptions will be copied to the opposite side."))
                direction = CopyDirection.CopyRight
            Case _view.colLeftUserDescription1.Name
                message.AppendLine(MLString.Ml_string(141, "All User Descriptions for this block will be copied to the opposite side."))
                direction = CopyDirection.CopyRight
            Case _view.colRightAssignment.Name
                message.AppendLine(MLString.Ml_string(139, "All Assignments for this block will be copied to the opposite side."))
                direction = CopyDirection.CopyLeft
            Case _view.colRightUserDescription.Name
                message.AppendLine(MLString.Ml_string(140, "All Block User Descriptions will be copied to the opposite side."))
                direction = CopyDirection.CopyLeft
            Case _view.colRightUserDescription1.Name
                message.AppendLine(MLString.Ml_string(141, "All User Descriptions for this block will be copied to the opposite side."))
                direction = CopyDirection.CopyLeft
        End Select
        message.AppendLine(MLString.Ml_string(142, "Do you wish to continue?"))

        If CustomMessageBoxController.ShowMessage(_view, message.ToString, "", caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True) = DialogResult.Yes Then
            ' Answering Yes returns True even if no row qualifies. Answering No returns False
            ' and copies nothing.
            returnValue = True
            'Only update Ports.
            If (column.View.IsDetailView AndAlso column.View.RowCount > 0) Then

                Dim blockNumber As Integer = DirectCast(column.View.GetDataRow(0), ConfigDifferences.PortDifferencesRow).BlockNumber
                Dim blockName As String = DirectCast(column.View.GetDataRow(0), ConfigDifferences.PortDifferencesRow).BlockName

                For Each port As ConfigDifferences.PortDifferencesRow In (From p As ConfigDifferences.PortDifferencesRow In ConfigDifferences.PortDifferences
                                                                          Where p.BlockNumber = blockNumber And p.BlockName = blockName
                                                                          Select p)
                    Dim showEditor = False
                    ' Block description columns leave showEditor False, so those ports are
                    ' skipped.
                    Select Case column.Name
                        Case _view.colLeftAssignment.Name
                            showEditor = port.AllowCopyAssignmentRight
                        Case _view.colLeftUserDescription1.Name, _view.colRightUserDescription1.Name
                            showEditor = port.AllowCopyUserDescription
                        Case _view.colRightAssignment.Name
                            showEditor = port.AllowCopyAssignmentLeft
                    End Select

                    ' After the first failed copy, returnValue stays False and the remaining
                    ' ports are skipped. Ports already copied stay copied.
                    If (returnValue) Then
                        If showEditor Then
                            returnValue = CopySingleValue(direction, column.FieldName, port, column.View)
                        End If
                    End If
                Next

                'If we make it this far we should be successful.
                If (blockNumber > 0) Then
                    UpdateFlagFields(blockNumber, blockName)
                End If

            Else
                'Only update blocks.
                For Each block As ConfigDifferences.BlockDifferencesRow In (From b As ConfigDifferences.BlockDifferencesRow In ConfigDifferences.BlockDifferences
                                                                            Where b.AllowCopyUserDescription
                                                                            Select b)

                    ' Only blocks flagged as copyable are visited. All block flags are then
                    ' recomputed, since any block may have changed.
                    If (returnValue) Then
                        returnValue = CopySingleValue(direction, column.FieldName, block, column.View)
                    End If
                Next

                'If we make it this far we should be successful.
                UpdateFlagFields()

            End If
        End If

        Return returnValue

    End Function

    Friend Sub GenerateTextReport()
        Using view = New ConfigDifferencesView
            ' The text report is modal, is built from the model, and is disposed when closed.
            view.ShowDialog(_view, _model)
        End Using
    End Sub

    Friend Function GetDisallowedReason(direction As CopyDirection, rowData As DataRow, grid As GridView) As String
        Dim returnValue As String = String.Empty

        If grid.IsDetailView Then
            Dim port = TryCast(rowData, ConfigDifferences.PortDifferencesRow)
            ' Reasons are looked up under the side the value comes from, the same mapping the
            ' check helpers use when storing them. Block grid rows have no stored reasons and
            ' give an empty string.
            Dim directionSide As DeviceSide = If(direction = CopyDirection.CopyRight, DeviceSide.DeviceLeft, DeviceSide.DeviceRight)
            returnValue = _model.DisallowedReasons.GetMessage(port.PortName, directionSide)

        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Shows whether or not a specific device dirty (have changes been made to it or not).
    ''' </summary>
    ''' <param name="side"></param>
    ''' <returns>True if the SELECTED device has changes applied to it.</returns>
    ''' <remarks></remarks>
    Friend Function IsSideDirty(side As DeviceSide) As Boolean
        ' LoadDifferences must have run first, because before that both device fields are
        ' Nothing.
        Dim returnValue = False

        Select Case side
            Case DeviceSide.DeviceLeft
                returnValue = _leftDevice.IsDirty
            Case DeviceSide.DeviceRight
                returnValue = _rightDevice.IsDirty
        End Select

        Return returnValue
    End Function

    ''' <summary>
    ''' Loads the differenes between two devices.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub LoadDifferences()
        Using log.VerboseCall
            ' Each load builds fresh DeviceData and devices from the file names and
            ' connections currently set in the view.
            If _leftDevice IsNot Nothing Then _leftDevice.Dispose()
            If _rightDevice IsNot Nothing Then _rightDevice.Dispose()
            _leftDevice = New DifferenceReportModel.DeviceData With {
                .Device = New BConfig.BaslerDevice,
                .ConnectionType = _view.LeftConnectionType,
                .ConnectionSource = _view.LeftConnectionSource,
                .Filename = LeftFileName
            }
            _rightDevice = New DifferenceReportModel.DeviceData With {
                .Device = New BConfig.BaslerDevice,
                .ConnectionType = _view.RightConnectionType,
                .ConnectionSource = _view.RightConnectionSource,
                .Filename = RightFilename
            }

            ' With AndAlso, a left-side failure means the right side is never loaded. Either
            ' failure shows one message, and the differences table is not reloaded.
            If (LoadSettings(_leftDevice) AndAlso LoadSettings(_rightDevice)) Then
                LoadDifferences(_leftDevice, _rightDevice)
            Else
                Dim caption As String = MLString.Ml_string(90, "Differences Report")
                Dim activateMessage As String = MLString.Ml_string(91, "An error occurred retrieving settings from 1 or both devices.")
                CustomMessageBoxController.ShowMessage(_view, activateMessage, "", caption, MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Asks a user of a given side if they wish to save the existing data.  
    ''' </summary>
    ''' <param name="side">The page to attempt to save.</param>
    ''' <returns>The user's answer, or OK if nothing needs saving.</returns>
    ''' <remarks></remarks>
    Friend Function PromptUserToSaveFileIfDirty(side As DeviceSide) As DialogResult

        ' OK means nothing needed saving. Sides read from a device, and files without changes,
        ' never prompt.
        Dim returnValue = DialogResult.OK
        Dim fileName As String = String.Empty

        Select Case side
            Case DeviceSide.DeviceLeft
                If (_leftDevice.ConfigurationType = ConfigType.File) AndAlso (_leftDevice.IsDirty) Then
                    fileName = System.IO.Path.GetFileName(_leftDevice.Device.Filename)
                End If
            Case DeviceSide.DeviceRight
                If (_rightDevice.ConfigurationType = ConfigType.File) AndAlso (_rightDevice.IsDirty) Then
                    fileName = System.IO.Path.GetFileName(_rightDevice.Device.Filename)
                End If
        End Select

        'Get permission to save.
        If Not String.IsNullOrEmpty(fileName) Then
            Dim Caption As String = MLString.Ml_string(144, "Save Changes?")
            Dim messageText As String = String.Format(MLString.Ml_string(143, "Do you want to save changes to {0}?"), fileName)
            returnValue = CustomMessageBoxController.ShowMessage(_view, messageText, "", Caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, False, True)
            ' Yes is returned even if the save dialog is then cancelled. Cancel is passed back
            ' unchanged so the caller can stop.
            If (returnValue = DialogResult.Yes) Then
                SaveFile(side)
            End If
        End If

        Return returnValue

    End Function

    ''' <summary>
    ''' Attempts to save the given device to the same file it was viewed with.
    ''' </summary>
    ''' <param name="side"></param>
    ''' <remarks></remarks>
    Friend Sub SaveFile(side As DeviceSide)
        Select Case side
            Case DeviceSide.DeviceLeft
                If _leftDevice IsNot Nothing AndAlso (_leftDevice.ConfigurationType = ConfigType.File AndAlso (SaveSettings(_leftDevice))) Then
                    'Reset Device.
                    _leftDevice.IsDirty = False
                    ' The save may have gone to a new name. The view's file name is updated
                    ' first, so LeftFileName, read again below, reloads the newly saved file.
                    If String.Compare(LeftFileName, _leftDevice.Device.Filename) <> 0 Then
                        _view.LeftFilename = _leftDevice.Device.Filename
                    End If
                    ' The saved side is rebuilt from disk and the differences are reloaded,
                    ' which clears its dirty state. The other side keeps its in-memory
                    ' changes.
                    _leftDevice.Dispose()
                    _leftDevice = New DifferenceReportModel.DeviceData With {
                        .Device = New BConfig.BaslerDevice,
                        .ConnectionType = _view.LeftConnectionType,
                        .ConnectionSource = _view.LeftConnectionSource,
                        .Filename = LeftFileName
                    }
                    LoadSettings(_leftDevice)
                    LoadDifferences(_leftDevice, _rightDevice)
                End If
            Case DeviceSide.DeviceRight
                If _rightDevice IsNot Nothing AndAlso (_rightDevice.ConfigurationType = ConfigType.File AndAlso (SaveSettings(_rightDevice))) Then
                    'Reset Device.
                    _rightDevice.IsDirty = False
                    If String.Compare(RightFilename, _rightDevice.Device.Filename) <> 0 Then
                        _view.RightFilename = _rightDevice.Device.Filename
                    End If
                    ' This does the same as the left side, so RightFilename below reads the
                    ' newly saved path.
                    _rightDevice.Dispose()
                    _rightDevice = New DifferenceReportModel.DeviceData With {
                        .Device = New BConfig.BaslerDevice,
                        .ConnectionType = _view.RightConnectionType,
                        .ConnectionSource = _view.RightConnectionSource,
                        .Filename = RightFilename
                    }
                    LoadSettings(_rightDevice)
                    LoadDifferences(_leftDevice, _rightDevice)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Shows a ReportViewer of the setting of the given side.
    ''' </summary>
    ''' <param name="side"></param>
    ''' <remarks></remarks>
    Public Sub ShowDetailReport(side As DeviceSide)
        Dim reportSettings As DifferenceReportModel.DeviceData = Nothing

        Select Case side
            Case DeviceSide.DeviceLeft
                reportSettings = _leftDevice
            Case DeviceSide.DeviceRight
                reportSettings = _rightDevice
        End Select

        ' reportSettings stays Nothing for an unknown side. The report window is shown
        ' modeless and is not disposed here.
        Dim report As New ReportViewer With {.Device = reportSettings.Device,
                                                    .ConfigurationType = reportSettings.ConfigurationType,
                                                    .ReportType = ReportViewer.ReportTypes.Detail}
        report.Show()
    End Sub

    ''' <summary>
    ''' Shows a print preview that allows the user to print the report.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowPrintPreview()
        Using previewer As New Utilities.SimpleReportPreview
            previewer.GenerateReport(MLString.Ml_string(119, "BESTCOMSPro Difference Report"), New DevExpress.XtraPrinting.PrintableComponentLink With {
                .Component = CType(_view.uiReportControl, DevExpress.XtraPrinting.IPrintable)})
        End Using
    End Sub

    ''' <summary>
    ''' Updates the backing table with the differences flags.
    ''' </summary>
    ''' <remarks>In no way is this efficient.  This will take a hit on the records
    ''' in the table because of the query.  Current record count is low, and this
    ''' affects conenctions made by 1 user, so the cost it feasible at this time.</remarks>
    Public Sub UpdatePortFlags(rowData As DataRow)

        'table updates.
        Dim blockRow = TryCast(rowData, ConfigDifferences.BlockDifferencesRow)
        ' Only block rows trigger a refresh, and port rows are ignored. Because port copy
        ' flags are computed only for expanded blocks, this refresh is what gives an expanded
        ' block's ports their flags.
        If blockRow IsNot Nothing Then
            UpdateFlagFields(blockRow.BlockNumber, blockRow.BlockName)
        End If


    End Sub

#Region "Helpers"
    ''' <summary>
    ''' Determines if a Assignment Difference can be copied from one end to another.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="rowData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AllowCopyAssignment(direction As CopyDirection, rowData As DataRow) As Boolean

        Dim portData = TryCast(rowData, ConfigDifferences.PortDifferencesRow)
        ' The checks run in this order and stop at the first False. Each helper records its
        ' own disallowed reason, so the reason shown comes from the first failing check, and
        ' reordering them changes which reasons get recorded. Only serial and ip ports get
        ' past the first check.
        Return (portData.PortType = PortType.serial OrElse portData.PortType = PortType.ip) AndAlso
                AreAssignmentsDifferent(direction, portData) AndAlso
                DoesAssignmentsExist(direction, portData) AndAlso
                HasRequiredSecurityLevel(direction, portData)

    End Function
    ''' <summary>
    ''' Determines if a User Description Difference can be copied from one end to another.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="rowData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AllowCopyUserDescription(direction As CopyDirection, rowData As DataRow, grid As GridView) As Boolean

        Dim returnValue = False
        If grid.IsDetailView Then
            returnValue = TryCast(rowData, ConfigDifferences.PortDifferencesRow).AllowCopyUserDescription
        Else
            returnValue = TryCast(rowData, ConfigDifferences.BlockDifferencesRow).AllowCopyUserDescription
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Returns whether or not a set of assignments can be copied to the remote device.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="portData">A data row from the given source.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AreAssignmentsDifferent(direction As CopyDirection, portData As ConfigDifferences.PortDifferencesRow) As Boolean
        'Want:
        'LeftPortDataAssigned on one side, and that assignment does not exist on the right.
        Dim returnValue As Boolean = (portData.LeftAssigned AndAlso portData.RightAssigned AndAlso portData.AssignmentDifferenceExists)

        ' The result is True only when both sides are assigned and the assignments differ, and
        ' every other case returns False. When one side has no assignment, this branch only
        ' records why the copy is refused.
        If Not returnValue AndAlso (Not portData.LeftAssigned OrElse Not portData.RightAssigned) Then
            Dim blockData As ConfigDifferences.BlockDifferencesRow = _model.GetBlockRow(portData.BlockNumber, portData.BlockName)
            If blockData IsNot Nothing Then
                Dim directionSide As DeviceSide = If(direction = CopyDirection.CopyRight, DeviceSide.DeviceLeft, DeviceSide.DeviceRight)
                Dim reverseSide As DeviceSide = If(directionSide = DeviceSide.DeviceLeft, DeviceSide.DeviceRight, DeviceSide.DeviceLeft)
                Dim blockNameExists As Boolean = (reverseSide = DeviceSide.DeviceLeft AndAlso Not String.IsNullOrEmpty(blockData.LeftBlockName)) OrElse (reverseSide = DeviceSide.DeviceRight AndAlso Not String.IsNullOrEmpty(blockData.RightBlockName))
                Dim blockAssigned As Boolean = (reverseSide = DeviceSide.DeviceLeft AndAlso blockData.LeftAssigned) OrElse (reverseSide = DeviceSide.DeviceRight AndAlso blockData.RightAssigned)
                Dim portNameExists As Boolean = (reverseSide = DeviceSide.DeviceLeft AndAlso Not String.IsNullOrEmpty(portData.LeftPortName)) OrElse (reverseSide = DeviceSide.DeviceRight AndAlso Not String.IsNullOrEmpty(portData.RightPortName))
                ' The first missing piece wins: a missing block, then an unassigned block,
                ' then a missing port. If all three exist on the receiving side, no reason is
                ' recorded.
                If Not blockNameExists Then
                    _model.DisallowedReasons.Add(portData.PortName, DisallowCode.BlockDoesNotExist, portData.BlockName, directionSide)
                ElseIf blockNameExists AndAlso Not blockAssigned Then
                    _model.DisallowedReasons.Add(portData.PortName, DisallowCode.BlockIsNotAssigned, portData.BlockName, directionSide)
                ElseIf blockNameExists AndAlso blockAssigned AndAlso Not portNameExists Then
                    _model.DisallowedReasons.Add(portData.PortName, DisallowCode.PortDoesNotExist, portData.PortName, directionSide)
                End If
            End If
        End If

        Return returnValue

    End Function


    ''' <summary>
    ''' This checks both block and port level information for object existence when copying from one 
    ''' client to another.  For block level, we are looking to see if the assigned block matches on the 
    ''' remote end.  For port level, we are looking for the assigned block AND the assigned port to match.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="rowData"></param>
    ''' <param name="fromColumn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CopySingleValue(direction As CopyDirection, fromColumn As String, rowData As DataRow, grid As GridView) As Boolean
        Dim blockNumber As Integer
        Dim toDeviceData As DifferenceReportModel.DeviceData = Nothing
        Dim fromDeviceData As DifferenceReportModel.DeviceData = Nothing

        'Returns whether or not we copied the data.
        Dim returnValue As Boolean = False

        ' The value is read from toDeviceData and written into fromDeviceData, so CopyLeft
        ' moves the right side's value into the left device. fromDeviceData is also the side
        ' marked dirty below when the copy succeeds.
        Select Case direction
            Case CopyDirection.CopyLeft
                toDeviceData = _rightDevice
                fromDeviceData = _leftDevice

            Case CopyDirection.CopyRight
                toDeviceData = _leftDevice
                fromDeviceData = _rightDevice
        End Select

        blockNumber = -1
        Dim portNumber As Integer = -1
        Dim rowPortType As PortType = 0
        Dim blockDiffRow As ConfigDifferences.BlockDifferencesRow = Nothing
        Dim portDiffRow As ConfigDifferences.PortDifferencesRow = Nothing


        If (grid.IsDetailView) Then
            portDiffRow = TryCast(rowData, ConfigDifferences.PortDifferencesRow)
            blockNumber = portDiffRow.BlockNumber
            portNumber = portDiffRow.PortNumber
            rowPortType = CType(portDiffRow.PortType, PortType)
        Else
            blockDiffRow = TryCast(rowData, ConfigDifferences.BlockDifferencesRow)
            blockNumber = blockDiffRow.BlockNumber
        End If

        ' Only rows with a block number above zero are copied. Any other row changes nothing
        ' and returns False.
        If (blockNumber > 0) Then

            ' portNumber stays -1 for block grid rows, which selects the block description
            ' copy. Port rows take the branch below.
            If portNumber < 0 Then
                ' The description is read from the supplying side's block context in that
                ' side's own configuration type. If that row is missing, nothing is copied.
                Dim tempBlock = (From st As Settings.BlockContextRow In toDeviceData.Settings.BlockContext Where st.BlockNumber = blockNumber And st.Context = toDeviceData.ConfigurationType).FirstOrDefault
                If tempBlock IsNot Nothing Then
                    If blockDiffRow.AllowCopyUserDescription Then
                        DeviceServices.UpdateUserDescription(fromDeviceData.Device, fromDeviceData.ConfigurationType, blockNumber, tempBlock.UserDescription)
                        'This is setting for block level, update the model and the block differences table.
                        UpdateBackingData(direction, blockNumber)
                        returnValue = True
                    End If
                End If
            Else

                Dim targetPortNumber As Integer = -1
                Dim sourcePortNumber As Integer = -1
                ' A difference row pairs a left port and a right port that may carry different
                ' numbers. The supplying port is looked up by the number on its own side, and
                ' the write uses the number on the receiving side.
                Select Case direction
                    Case CopyDirection.CopyLeft
                        targetPortNumber = portDiffRow.RightPortNumber
                        sourcePortNumber = portDiffRow.LeftPortNumber
                    Case CopyDirection.CopyRight
                        targetPortNumber = portDiffRow.LeftPortNumber
                        sourcePortNumber = portDiffRow.RightPortNumber
                End Select
                Dim tempPort = (From st As Settings.PortContextRow In toDeviceData.Settings.PortContext Where st.BlockNumber = blockNumber And st.PortNumber = targetPortNumber And st.PortType = rowPortType And st.Context = toDeviceData.ConfigurationType).FirstOrDefault
                If tempPort IsNot Nothing Then

                    'Handle all cases here for single port items.
                    Select Case fromColumn
                        Case ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ColumnName, ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ColumnName
                            ' sourcePortNumber is the receiving port's number, and the
                            ' description comes from the supplying side's port context.
                            DeviceServices.UpdateUserDescription(fromDeviceData.Device, fromDeviceData.ConfigurationType, blockNumber, sourcePortNumber, rowPortType, tempPort.UserDescription)

                            'Updates the backing store with the newly changed value.
                            UpdateBackingData(direction, fromColumn, portDiffRow)
                            returnValue = True

                        Case ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName, ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName
                            ' The assignment is read from the supplying device's port in that
                            ' device's configuration type. Ports that are not IBlockInput give
                            ' Nothing and write nothing to the device.
                            Dim destinationPort = TryCast(toDeviceData.Device.GetPort(blockNumber, targetPortNumber, rowPortType), BConfig.IBlockInput)
                            If destinationPort IsNot Nothing Then
                                DeviceServices.UpdateAssignment(fromDeviceData.Device, fromDeviceData.ConfigurationType, blockNumber, sourcePortNumber, rowPortType, destinationPort.Assignment(toDeviceData.ConfigurationType))
                            End If

                            'Updates the backing store with the newly changed value.
                            UpdateBackingData(direction, fromColumn, portDiffRow)
                            returnValue = True
                    End Select
                End If
            End If
        End If

        ' Only a completed copy marks the receiving side dirty, which later drives the save
        ' prompt.
        If (returnValue = True) Then
            fromDeviceData.IsDirty = True
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Determines if a Assignment Differnce can be copied from one end to another.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="portData">A data row from the given source.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DoesAssignmentsExist(direction As CopyDirection, portData As ConfigDifferences.PortDifferencesRow) As Boolean

        'Want:
        'LeftPortDataAssigned on one side, and that assignment does not exist on the right.
        Dim returnValue As Boolean = True

        ' The result starts True, so port types other than ip and serial always pass this
        ' check.
        Dim rowPortType As PortType = CType(portData.PortType, PortType)

        'Disallowed is set here for assignments.
        If rowPortType = PortType.ip OrElse rowPortType = PortType.serial Then

            'Get assignment numbers.  This only works one direction while we generalize.
            Dim targetPortNumber As Integer = -1
            Dim targetDevice As DifferenceReportModel.DeviceData = Nothing
            Dim sourceDevice As DifferenceReportModel.DeviceData = Nothing
            ' Here targetDevice supplies the assignment (the right device for CopyLeft) and
            ' sourceDevice would receive it, the same pairing CopySingleValue uses.
            Select Case direction
                Case CopyDirection.CopyLeft
                    targetDevice = _rightDevice
                    sourceDevice = _leftDevice
                    targetPortNumber = portData.RightPortNumber
                Case CopyDirection.CopyRight
                    targetDevice = _leftDevice
                    sourceDevice = _rightDevice
                    targetPortNumber = portData.LeftPortNumber
            End Select
            Dim tempPort = (From st As Settings.PortContextRow In targetDevice.Settings.PortContext Where st.BlockNumber = portData.BlockNumber And st.PortNumber = targetPortNumber And st.PortType = rowPortType And st.Context = targetDevice.ConfigurationType).FirstOrDefault
            ' An assignment that points at another block and port is only usable if the
            ' receiving device has that block with a port of the same name. Assignments whose
            ' block number is zero or below pass unchecked, and tempPort must exist at this
            ' point.
            If tempPort.AssignedBlockNumber > 0 Then
                'Check block first
                Dim tempBlockPorts = (From st As Settings.BlockPortsRow In targetDevice.Settings.BlockPorts Where st.BlockNumber = tempPort.AssignedBlockNumber And st.PortNumber = tempPort.AssignedPortNumber And st.PortType = PortType.serial).Select(Function(st) st.PortName).FirstOrDefault
                ' The receiving device is searched by block number and port name, not port
                ' number, because port numbers can differ between the two sides. Only serial
                ' block ports are matched.
                Dim sourceBlock = (From st1 As Settings.BlockPortsRow In sourceDevice.Settings.BlockPorts Join st2 As Settings.PortContextRow In sourceDevice.Settings.PortContext
                                   On st1.BlockNumber Equals st2.BlockNumber And st1.PortNumber Equals st2.PortNumber And st1.PortType Equals st2.PortType
                                   Where st1.BlockNumber = tempPort.AssignedBlockNumber And st1.PortName = tempBlockPorts And st1.PortType = PortType.serial And st2.Context = sourceDevice.ConfigurationType Select st1).Any
                If Not sourceBlock Then
                    Dim directionSide As DeviceSide = If(direction = CopyDirection.CopyRight, DeviceSide.DeviceLeft, DeviceSide.DeviceRight)
                    Dim blockName As String = targetDevice.Device.GetBlock(tempPort.AssignedBlockNumber).BlockName
                    Dim sourceDeviceBlock As Basler.BESTCOMSPro.Device.IBlock = sourceDevice.Device.GetBlock(tempPort.AssignedBlockNumber)
                    ' A block with the same number but a different name counts as missing.
                    Dim sourceBlockExists As Boolean = sourceDeviceBlock IsNot Nothing AndAlso sourceDeviceBlock.BlockName = blockName
                    Dim isAssigned = sourceBlockExists AndAlso sourceDeviceBlock.IsAssigned(sourceDeviceBlock.Context.ConfigurationType)
                    ' Reasons are chosen in this order: the assigned block is missing, then it
                    ' is not assigned on the receiving side, otherwise the assigned port is
                    ' the missing piece.
                    If Not sourceBlockExists Then
                        _model.DisallowedReasons.Add(portData.PortName, DisallowCode.AssignedBlockDoesNotExist, blockName, directionSide)
                    ElseIf Not isAssigned Then
                        _model.DisallowedReasons.Add(portData.PortName, DisallowCode.AssignedBlockIsNotAssigned, blockName, directionSide)
                    Else
                        _model.DisallowedReasons.Add(portData.PortName, DisallowCode.AssignedPortDoesNotExist, tempBlockPorts, directionSide)
                    End If
                    returnValue = False
                End If
            End If

        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Determines if a user has permissions for the given direction and port type.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="portData">A data row from the given source.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasRequiredSecurityLevel(direction As CopyDirection, portData As ConfigDifferences.PortDifferencesRow) As Boolean
        Dim returnValue As Boolean = False

        Dim pt As PortType = CType(portData.PortType, PortType)
        Dim directionSide As DeviceSide = If(direction = CopyDirection.CopyRight, DeviceSide.DeviceLeft, DeviceSide.DeviceRight)

        ' Serial assignments need Manufacturer level and ip assignments need Engineer. The
        ' recorded reason quotes the required level as its name and number, in the form
        ' "'Engineer (n)'". Other port types return False without recording a reason.
        Select Case pt
            Case PortType.serial
                returnValue = CBool(_view.SecurityLevel >= SecurityLevel.Manufacturer)
                If (returnValue = False) Then _model.DisallowedReasons.Add(portData.PortName, DisallowCode.InvalidSecurityLevel, String.Format(CultureInfo.CurrentUICulture, "'{0} ({1})'", SecurityLevel.Manufacturer.ToString, CType(SecurityLevel.Manufacturer, Integer)), directionSide)
            Case PortType.ip
                returnValue = CBool(_view.SecurityLevel >= SecurityLevel.Engineer)
                If (returnValue = False) Then _model.DisallowedReasons.Add(portData.PortName, DisallowCode.InvalidSecurityLevel, String.Format(CultureInfo.CurrentUICulture, "'{0} ({1})'", SecurityLevel.Engineer.ToString, CType(SecurityLevel.Engineer, Integer)), directionSide)
            Case Else
                'For other port types we don't check on copying textfields.
                returnValue = False
        End Select

        Return returnValue
    End Function

    'Loads the differences from the two Config Objects passed in.
    Private Sub LoadDifferences(leftDevice As DifferenceReportModel.DeviceData, rightDevice As DifferenceReportModel.DeviceData)
        Using log.VerboseCall
            If leftDevice IsNot Nothing AndAlso rightDevice IsNot Nothing Then
                _view.UpdateCaptions(_leftDevice.Device.ProductInfo.ControllerType, _rightDevice.Device.ProductInfo.ControllerType)
                _model.LoadDifferences(leftDevice, rightDevice)

                With ConfigDifferences
                    ' BeginInit and EndInit wrap the clear and merge so the bound table is
                    ' replaced in one batch.
                    .BeginInit()
                    .Clear()
                    .Merge(_model.ConfigDifferences)
                    .EndInit()
                End With

                'Need for this piece of the private function after this.
                UpdateFlagFields()
                ' Flags are computed before AcceptChanges, so the flag writes do not leave
                ' rows marked as modified.
                ConfigDifferences.AcceptChanges()
            End If
        End Using
    End Sub

    Private Function LoadSettings(info As DifferenceReportModel.DeviceData) As Boolean
        Using log.VerboseCall
            Dim retVal As Boolean = False
            Select Case info.ConnectionType
                ' A missing file returns False with no message here, and the caller reports
                ' the failure.
                Case ConfigFileCompareController.CompareSources.SettingsFromFile
                    If System.IO.File.Exists(info.Filename) Then
                        info.Device.LoadConfigFile(info.Filename)
                        ' ConfigurationType decides what a side may do: only ConfigType.File
                        ' sides can receive copies or be saved.
                        info.ConfigurationType = ConfigType.File
                        retVal = True
                    End If
                Case ConfigFileCompareController.CompareSources.SettingsFromDevice
                    ' The Modbus connection is used only to read the table of tables, and it
                    ' is closed after a successful read.
                    info.Device.Connection = New ModbusConnection(info.ConnectionSource)
                    If LoadTableOfTables(info.Device) Then
                        info.ConfigurationType = ConfigType.Device
                        info.Device.Connection.Disconnect()
                        retVal = True
                    End If
            End Select
            Return retVal
        End Using
    End Function

    Private Function LoadTableOfTables(device As BConfig.IDevice) As Boolean
        Using log.VerboseCall
            Dim retVal As Boolean = False
            'the following operations are not undoable, so do them now before
            'showing the Load Table Of Tables dialog, which is undoable.
            Dim currentSetting As Boolean = ConfigSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile
            'In case of Difference Report we want to always load table of table from controller so we are disabling LoadBlockDefinitionsFromConfigFile
            Try
                ' The setting is forced to False so block definitions come from the
                ' controller. The Finally block restores the user's value even if the dialog
                ' throws.
                ConfigSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile = False

                Using dialog As New LoadTableOfTablesDialog With {.HideCancelButton = True, .IgnoreMessages = True}
                    ' A partial load counts as success. Only a non-OK result or Err is
                    ' treated as failure.
                    If dialog.ShowDialog(_view, device) = DialogResult.OK AndAlso dialog.State <> BConfig.LoaderState.Err Then
                        retVal = True
                    End If
                End Using
            Finally
                'restore the value
                ConfigSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile = currentSetting
            End Try
            Return retVal
        End Using
    End Function

    Private Function SaveSettings(deviceData As DifferenceReportModel.DeviceData) As Boolean
        'Returns true if the data was saved.
        Dim returnValue As Boolean = False

        'Try to save.
        If deviceData.ConfigurationType = ConfigType.File AndAlso Not String.IsNullOrEmpty(deviceData.Device.Filename) Then
            'Filter
            Dim filter As String = MLString.Ml_string(116, "BESTCOMSPro Configuration File (*.bpf)|*.bpf")
            filter += ("|")
            filter += MLString.Ml_string(117, "Controller Configuration File (*.ccf)|*.ccf")

            Dim caption As String = MLString.Ml_string(145, "Save Configuration File")
            Dim commandArgs As New FileUtils.FileDialogArguments With {.InitialDirectory = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(deviceData.Device.Filename)),
                                                                .Filter = filter,
                                                                .Title = caption, .FileName = System.IO.Path.GetFileName(deviceData.Device.Filename)}

            ' Cancelling the dialog returns False and saves nothing. The user may choose a
            ' different name, which SaveFile then passes back to the view.
            If (FileUtils.ShowSaveFileDialog(commandArgs) = DialogResult.OK) Then
                deviceData.Device.SaveConfigFile(commandArgs.FileName)
                returnValue = True
            End If

        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' This posts changes to the backing data table to account for what happens after a copy takes place.  
    ''' This will account for setting the flags in the data row to show that the change has been updated, 
    ''' while at the same time updating the backing data with the new fact that the data was changed.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="blockNumber"></param>
    ''' <remarks></remarks>
    Private Sub UpdateBackingData(direction As CopyDirection, blockNumber As Integer)
        Dim toDeviceData As DifferenceReportModel.DeviceData = Nothing
        Dim fromDeviceData As DifferenceReportModel.DeviceData = Nothing
        Select Case direction
            Case CopyDirection.CopyLeft
                toDeviceData = _rightDevice
                fromDeviceData = _leftDevice

            Case CopyDirection.CopyRight
                toDeviceData = _leftDevice
                fromDeviceData = _rightDevice
        End Select
        ' The block name comes from the supplying side. If no difference row matches that name
        ' and number, only the settings row below is updated.
        Dim blockNameQuery = (From st As Settings.BlockRow In toDeviceData.Settings.Block Where st.Number = blockNumber).Select(Function(st) st.Name).FirstOrDefault
        Dim userDescriptionQuery = (From st As Settings.BlockContextRow In toDeviceData.Settings.BlockContext Where st.BlockNumber = blockNumber And st.Context = toDeviceData.ConfigurationType).Select(Function(st) st.UserDescription).FirstOrDefault
        Dim rowData = ConfigDifferences.BlockDifferences.FindByBlockNameBlockNumber(blockNameQuery, blockNumber)
        If rowData IsNot Nothing Then
            ' CopyLeft fills the left cell, because the left side is the one receiving the
            ' value.
            If direction = CopyDirection.CopyLeft Then
                rowData.LeftUserDescription = userDescriptionQuery
            Else
                rowData.RightUserDescription = userDescriptionQuery
            End If
            ' The flag is cleared here and later recomputed from the two descriptions by
            ' UpdateFlagFields.
            rowData.UserDescriptionDifferenceExists = False
        End If

        'Update data source.
        Dim settingsRow = fromDeviceData.Settings.BlockContext.FindByBlockNumberContext(CType(blockNumber, Int16), CType(fromDeviceData.ConfigurationType, Int32))
        ' The receiving side's own settings table is updated too, so later queries and the
        ' disallowed checks see the copied value. The CType to Int16 throws OverflowException
        ' for block numbers above 32767.
        If settingsRow IsNot Nothing Then
            'We want to set the setting in the from DeviceData.  same as OLD.
            settingsRow.UserDescription = userDescriptionQuery
        End If

    End Sub

    ''' <summary>
    ''' This posts changes to the backing data table to account for what happens after a copy takes place.  
    ''' This will account for setting the flags in the data row to show that the change has been updated, 
    ''' while at the same time updating the backing data with the new fact that the data was changed.
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="portData"></param>
    ''' <remarks></remarks>
    Private Sub UpdateBackingData(direction As CopyDirection, fromColumn As String, portData As ConfigDifferences.PortDifferencesRow)

        'Determine where we update data FROM
        Dim toDeviceData As DifferenceReportModel.DeviceData = Nothing
        Dim toPortNumber As Integer = -1
        Dim fromDeviceData As DifferenceReportModel.DeviceData = Nothing
        Dim fromPortNumber As Integer = -1
        Select Case direction
            Case CopyDirection.CopyLeft
                toDeviceData = _rightDevice
                toPortNumber = portData.RightPortNumber
                fromDeviceData = _leftDevice
                fromPortNumber = portData.LeftPortNumber
            Case CopyDirection.CopyRight
                toDeviceData = _leftDevice
                toPortNumber = portData.LeftPortNumber
                fromDeviceData = _rightDevice
                fromPortNumber = portData.RightPortNumber
        End Select

        'get row from database to update.
        Dim portContextQueryResults = (From st As Settings.PortContextRow In toDeviceData.Settings.PortContext Where
                                         st.BlockNumber = portData.BlockNumber And st.PortNumber = toPortNumber And st.PortType = portData.PortType And st.Context = toDeviceData.ConfigurationType Select st).FirstOrDefault

        'Update row.
        Dim diffRow = ConfigDifferences.PortDifferences.FindByBlockNameBlockNumberPortNamePortNumberPortType(portData.BlockName, portData.BlockNumber, portData.PortName, portData.PortNumber, portData.PortType)
        ' The difference row is found by its full key from portData. The copied value comes
        ' from the supplying side's port context, which must exist or the assignments below
        ' fail.
        If diffRow IsNot Nothing Then
            Select Case fromColumn
                ' Left column copies go to the right side, so the right cell takes the value.
                Case ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ColumnName
                    'We are setting "Left" to the values of the right.
                    diffRow.RightUserDescription = portContextQueryResults.UserDescription
                    diffRow.UserDescriptionDifferenceExists = False

                Case ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName
                    'We are setting "Left" to the values of the right.
                    diffRow.RightAssignment = portContextQueryResults.Assignment
                    diffRow.AssignmentDifferenceExists = False

                Case ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ColumnName
                    'We are setting "Right" to the values of the left.
                    diffRow.LeftUserDescription = portContextQueryResults.UserDescription
                    diffRow.UserDescriptionDifferenceExists = False

                Case ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName
                    'We are setting "Right" to the values of the left.
                    diffRow.LeftAssignment = portContextQueryResults.Assignment
                    diffRow.AssignmentDifferenceExists = False
            End Select
        End If

        'get true data source and update the data.
        Dim tempPortContext As Settings.PortContextRow = fromDeviceData.Settings.PortContext.FindByBlockNumberPortNumberPortTypeContext(CShort(portData.BlockNumber), CByte(fromPortNumber), portData.PortType, CInt(fromDeviceData.ConfigurationType))
        ' CByte requires the receiving port number to be between 0 and 255. A value of -1 or
        ' anything above 255 throws OverflowException.
        If tempPortContext IsNot Nothing Then
            Select Case fromColumn
                Case ConfigDifferences.PortDifferences.LeftUserDescriptionColumn.ColumnName, ConfigDifferences.PortDifferences.RightUserDescriptionColumn.ColumnName
                    tempPortContext.UserDescription = portContextQueryResults.UserDescription
                ' The assignment and the three Assigned fields move together, so
                ' DoesAssignmentsExist sees the same target block and port as the copied
                ' assignment.
                Case ConfigDifferences.PortDifferences.LeftAssignmentColumn.ColumnName, ConfigDifferences.PortDifferences.RightAssignmentColumn.ColumnName
                    tempPortContext.Assignment = portContextQueryResults.Assignment
                    tempPortContext.AssignedBlockNumber = portContextQueryResults.AssignedBlockNumber
                    tempPortContext.AssignedPortNumber = portContextQueryResults.AssignedPortNumber
                    tempPortContext.AssignedValue = portContextQueryResults.AssignedValue
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Updates the flag fields for all devices in the block table.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFlagFields()
        For Each block In ConfigDifferences.BlockDifferences
            UpdateFlagFields(block.BlockNumber, block.BlockName)
        Next
    End Sub

    ''' <summary>
    ''' Updates the flag fields for a given device (Block).
    ''' </summary>
    ''' <param name="blockNumber"></param>
    ''' <param name="blockName"></param>
    ''' <remarks></remarks>
    Private Sub UpdateFlagFields(blockNumber As Integer, blockName As String)
        ' The block row must exist for this name and number pair, or blockDiffRow is Nothing
        ' and the flag reads below fail.
        Dim blockDiffRow = ConfigDifferences.BlockDifferences.FindByBlockNameBlockNumber(blockName, blockNumber)

        'First, set our flags for the block entry.
        If blockDiffRow.LeftAssigned OrElse blockDiffRow.RightAssigned Then

            'User Description has no edit copy methods.  So here we according for that.
            blockDiffRow.UserDescriptionDifferenceExists = Not blockDiffRow.LeftUserDescription.Equals(blockDiffRow.RightUserDescription)
            blockDiffRow.DifferenceExists = blockDiffRow.StructureDifferenceExists OrElse
                        blockDiffRow.ExecutionStrategyDifferenceExists OrElse
                        blockDiffRow.UserDescriptionDifferenceExists
            ' A block description can be copied only when both sides have the block assigned
            ' and the descriptions differ. AllowCopy, AllowCopyAll and CopyAll read this flag
            ' instead of checking again.
            blockDiffRow.AllowCopyUserDescription = (blockDiffRow.LeftAssigned AndAlso blockDiffRow.RightAssigned AndAlso blockDiffRow.UserDescriptionDifferenceExists)

            'Second, set all our flags for the port entries..
            Dim tempExpanded = _view.IsBlockExpanded(blockDiffRow.BlockNumber, blockDiffRow.BlockName)
            For Each portRow In (From port As ConfigDifferences.PortDifferencesRow In ConfigDifferences.PortDifferences
                                 Where port.BlockName = blockName And port.BlockNumber = blockNumber
                                 Select port)
                portRow.AssignmentDifferenceExists = Not portRow.LeftAssignment.Equals(portRow.RightAssignment)
                portRow.UserDescriptionDifferenceExists = Not portRow.LeftUserDescription.Equals(portRow.RightUserDescription)
                portRow.DifferenceExists = portRow.StructureDifferenceExists OrElse
                                            portRow.AssignmentDifferenceExists OrElse
                                            portRow.UserDescriptionDifferenceExists
                ' Port copy flags are recomputed only while the block is expanded in the view,
                ' and ports of collapsed blocks keep their previous flags. AllowCopyAssignment
                ' records disallowed reasons as a side effect, so those reasons also exist
                ' only for expanded blocks.
                If tempExpanded Then
                    portRow.AllowCopyUserDescription = (portRow.LeftAssigned AndAlso portRow.RightAssigned AndAlso portRow.UserDescriptionDifferenceExists)
                    portRow.AllowCopyAssignmentLeft = AllowCopyAssignment(CopyDirection.CopyLeft, portRow)
                    portRow.AllowCopyAssignmentRight = AllowCopyAssignment(CopyDirection.CopyRight, portRow)
                End If
            Next

            'Finally, Set the import flags for the block table based on whether or not anything came back different 
            'in the query.  This has to be last as the queries above will change data based on whats below.
            blockDiffRow.PortAssignmentDifferenceExists = ConfigDifferences.PortDifferences.Where(Function(port As ConfigDifferences.PortDifferencesRow)
                                                                                                      Return port.BlockName = blockName And port.BlockNumber = blockNumber And port.AssignmentDifferenceExists
                                                                                                  End Function).Select(Function(port) port).Any
            blockDiffRow.PortUserDescrDifferenceExists = ConfigDifferences.PortDifferences.Where(Function(port As ConfigDifferences.PortDifferencesRow)
                                                                                                     Return port.BlockName = blockName And port.BlockNumber = blockNumber And port.UserDescriptionDifferenceExists
                                                                                                 End Function).Select(Function(port) port).Any
        End If

    End Sub

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns a reference to the config differences table.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property ConfigDifferences As ConfigDifferences
        Get
            ' The differences table belongs to the view as its bound data, and the controller
            ' only edits it.
            Return _view.ConfigDifferences
        End Get
    End Property
    Private ReadOnly Property LeftFileName As String
        Get
            Return _view.LeftFilename
        End Get
    End Property
    Private ReadOnly Property RightFilename As String
        Get
            Return _view.RightFilename
        End Get
    End Property
#End Region

#Region "IDisposable Support"
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The devices are released only on the first Dispose call with disposing True, and
        ' disposedValue is set either way.
        If Not disposedValue Then
            If disposing Then
                If _leftDevice IsNot Nothing Then
                    _leftDevice.Dispose()
                    _leftDevice = Nothing
                End If
                If _rightDevice IsNot Nothing Then
                    _rightDevice.Dispose()
                    _rightDevice = Nothing
                End If
            End If
        End If
        Me.disposedValue = True

    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub

#End Region

End Class
