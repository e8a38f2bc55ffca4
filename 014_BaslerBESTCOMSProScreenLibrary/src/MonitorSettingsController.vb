' Copies monitor definitions between the application database and files. Export asks for a path,
' loads one monitor's view, element and engineering-unit rows with a join, and writes them as
' schema-bearing XML in an .mnx file. Import asks for a file, picks a parser by extension and
' inserts new database rows with fresh GUIDs. An .mnx file is read back as a DataTable, while a
' legacy .mon file is parsed by the device plugin into a Monitor object whose entries are mapped
' here. Every import attempt ends by refreshing the view's monitor list. InitializeController must
' run first, because it sets the view and plugin references the other methods use.
Option Strict On
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class MonitorSettingsController
    Inherits BaseDataController

    Private _app As Basler.BESTCOMSPro.MainLibrary.IApplication
    ''' <summary>
    ''' The application object cast to IDeviceApp; legacy import calls it to parse .mon files.
    ''' </summary>
    Private _plugin As Basler.BESTCOMSPro.MainLibrary.IDeviceApp
    ''' <summary>
    ''' Source of the monitor list data and target of its binding in LoadViews.
    ''' </summary>
    Private _view As IMonitorView

    ''' <summary>
    ''' Initializes the members of the base class. 
    ''' </summary>
    Protected Overrides Sub InitializeController(ByVal app As Basler.BESTCOMSPro.MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        ' The view reference is taken from MyBase.View only after the base initialization has run.
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _app = app
        ' Under Option Strict, CType throws InvalidCastException if the application does not
        ' implement IDeviceApp.
        _plugin = CType(app, Basler.BESTCOMSPro.MainLibrary.IDeviceApp)

        _view = CType(MyBase.View, IMonitorView)
        ' Fills the monitor list as soon as the controller is set up.
        LoadViews()
    End Sub

    ''' <summary>
    ''' Empty; real setup happens in InitializeController, which the base class drives.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Writes one monitor, selected by name, to a user-chosen .mnx file. Nothing is written if the
    ''' dialog is cancelled.
    ''' </summary>
    Friend Sub ExportMonitor(monitorName As String)
        Dim sFilters As String = String.Empty
        Dim stitle As String = String.Empty
        Dim sdir As String = String.Empty
        ' The suggested file name is the monitor name plus the extension, e.g. "Gen1" becomes
        ' "Gen1.mnx".
        Dim fileName As String = String.Format("{0}.mnx", monitorName)
        Dim goodExport As Boolean = False

        ' Get all the file filters
        sFilters = MLString.ml_string(1033, "Monitor Files (*.mnx)|*.mnx")
        ' A dialog filter is a run of description|pattern pairs joined by "|", so each pair added
        ' needs this separator before it.
        sFilters &= "|"
        sFilters &= MLString.ml_string(995, "All Files (*.*)|*.*")  ' "All Files (*.*)|*.*" 

        ' What’s the dialog's title?
        stitle = MLString.ml_string(1034, "Save File")  ' "Save File" 

        'Start search from last opened directory with fallback to the MyDocuments directory.
        If System.IO.Directory.Exists(AppDatabase.ReadSettingShared(AppSettingsEnum.LastLoggedDirectory)) Then
            ' The stored directory is used only if it still exists; otherwise sdir stays empty and
            ' the next line falls back to My Documents.
            sdir = AppDatabase.ReadSettingShared(AppSettingsEnum.LastLoggedDirectory)
        End If
        If String.IsNullOrEmpty(sdir) Then sdir = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        'setup the SaveFileDialog and show it
        Using saveDialog As New SaveFileDialog
            With saveDialog
                .Filter = sFilters
                ' FilterIndex is 1-based, so 1 preselects the Monitor Files pair.
                .FilterIndex = 1
                .FileName = fileName
                .Title = stitle
                .InitialDirectory = sdir
                ' Only OK sets goodExport; on Cancel the default file name is discarded and no
                ' query runs.
                If saveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    fileName = saveDialog.FileName
                    goodExport = True
                End If
            End With
        End Using

        If goodExport = True Then
            Dim sql As New System.Text.StringBuilder
            ' The selected column names become the XML columns that ImportBestcomsProFormat reads
            ' back by name, so renaming an alias here breaks import.
            sql.Append("SELECT  MonitorViews.Name AS MonitorName, MonitorViews.ControllerName, ")
            sql.Append("MonitorViews.ControllerAddress, MonitorElements.EntryIndex, MonitorElements.Name,")
            sql.Append("MonitorElements.ElementTypeID, MonitorElements.Address, MonitorElements.DataType, ")
            sql.Append("MonitorElements.DisplayType, MonitorElements.BlockNumber, MonitorElements.PortNumber, ")
            sql.Append("MonitorElements.ControllerID, MonitorElements.RegSize, MonitorElements.SizeInBytes, MonitorElements.SwapRegisters, ")
            sql.Append("EngineeringUnits.StringUnits, EngineeringUnits.Offset, EngineeringUnits.ScaleFactor, ")
            sql.Append("EngineeringUnits.Precision")
            sql.Append(" FROM MonitorElements INNER JOIN")
            ' The inner join keeps only elements that belong to a view; the left outer join keeps
            ' elements without engineering units, leaving their unit columns null.
            sql.Append(" MonitorViews ON MonitorElements.ViewID = MonitorViews.ViewID LEFT OUTER JOIN")
            sql.Append(" EngineeringUnits ON MonitorElements.EngUnitID = EngineeringUnits.EngUnitID")
            ' The name is embedded as a quoted literal, so SqlText doubles any single quote, e.g.
            ' O'Neil becomes O''Neil.
            sql.Append(String.Format(" where MonitorViews.Name = '{0}'", SqlText(monitorName)))
            ' Rows are written in entry order, and import inserts them in the order it reads them.
            sql.Append(" ORDER BY MonitorElements.EntryIndex")

            ' The table is named after the monitor because DataTable.WriteXml throws when
            ' TableName is not set.
            Using dt As New DataTable(monitorName)
                Using db As New AppDatabase
                    ' Load copies every row into dt before the database object is disposed at End
                    ' Using.
                    dt.Load(db.ReadData(sql.ToString))
                End Using

                ' WriteSchema stores the column types with the data, so ReadXml on import restores
                ' typed columns that Field(Of Integer) and Field(Of Single) depend on. An existing
                ' file at the path is replaced.
                dt.WriteXml(fileName, XmlWriteMode.WriteSchema)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a file and imports it according to its extension. The monitor list is
    ''' reloaded afterwards even when nothing was imported.
    ''' </summary>
    Friend Sub ImportMonitor()
        Dim fileName As String = String.Empty
        Dim sFilters As String = String.Empty
        Dim stitle As String = String.Empty
        Dim sdir As String = String.Empty

        ' load the file filters
        sFilters = MLString.ml_string(1033, "Monitor Files (*.mnx)|*.mnx")
        sFilters &= "|"
        ' Three description|pattern pairs; FilterIndex 1 below preselects the .mnx pair.
        sFilters &= MLString.ml_string(1035, "Legacy format(*.mon)|*.mon")
        sFilters &= "|"
        sFilters &= MLString.ml_string(995, "All Files (*.*)|*.*")  '  "All Files (*.*)|*.*" 

        ' the dialog's title
        stitle = MLString.ml_string(1036, "Open File")  '  "Open File" 

        ' what's the starting directory?
        'Start search from last opened directory with fallback to the MyDocuments directory.
        If System.IO.Directory.Exists(AppDatabase.ReadSettingShared(AppSettingsEnum.LastLoggedDirectory)) Then
            ' The same fallback as in export: a stored directory that no longer exists is ignored
            ' and My Documents is used instead.
            sdir = AppDatabase.ReadSettingShared(AppSettingsEnum.LastLoggedDirectory)
        End If
        If String.IsNullOrEmpty(sdir) Then sdir = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        Dim goodImport As Boolean = False

        Using importDialog As New OpenFileDialog
            With importDialog
                .Filter = sFilters
                .FilterIndex = 1
                .Title = stitle
                .InitialDirectory = sdir
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    fileName = .FileName
                    goodImport = True
                End If
            End With
        End Using

        ' The file is checked again, because a name typed into the dialog may not exist.
        If goodImport AndAlso IO.File.Exists(fileName) Then
            Dim fi As New IO.FileInfo(fileName)
            Dim extension As String = fi.Extension

            ' The match ignores case, so ".MON" or ".MNX" import as well. Files picked
            ' through "All Files" with another extension are ignored.
            Select Case extension.ToLowerInvariant()
                Case ".mon"
                    ImportLegacyFormat(fileName)

                Case ".mnx"
                    ImportBestcomsProFormat(fileName)

            End Select
        End If

        'Update the monitor list to reflect the changes (i.e. import)
        LoadViews()
    End Sub

    ''' <summary>
    ''' Rebinds the monitor list from the view's own data source; a Nothing result leaves the
    ''' current list as it is.
    ''' </summary>
    Private Sub LoadViews()
        'Load the Monitor Views List
        Using adb As New AppDatabase
            ' The rows come from the view, not from the adb connection opened around this call.
            Dim dt As Data.DataTable = _view.GetData()

            If dt IsNot Nothing Then
                _view.BindMonitorViewList(dt)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Makes text safe to place inside a single-quoted SQL literal by doubling quotes, e.g. it's
    ''' becomes it''s. Nothing becomes an empty string, so a null column is stored as ''.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Import a monitor from the standard BESTCOMS Pro format.
    ''' </summary>
    Private Sub ImportBestcomsProFormat(fileName As String)
        ' Inserts monitors from an .mnx file. Each change of MonitorName from the previous row
        ' starts a new MonitorViews record, and the rows that follow become its elements.
        Using dt As New DataTable
            ' ReadXml takes both columns and types from the schema that ExportMonitor wrote.
            dt.ReadXml(fileName)

            Dim currentMonitorName As String = String.Empty
            Dim currentMonitorGuid As String = String.Empty
            Dim sql As New System.Text.StringBuilder

            Using db As New AppDatabase
                For Each row As DataRow In dt.Rows
                    ' VB string equality treats Nothing as "", so a row whose MonitorName is null
                    ' never starts a monitor. Such rows at the start of the file are skipped by
                    ' the check further down.
                    If Not currentMonitorName = row.Field(Of String)("MonitorName") Then
                        currentMonitorName = row.Field(Of String)("MonitorName")

                        'Is there already a monitor with this name?
                        Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("MonitorViews", _
                                                                                                      String.Format("Name='{0}'", SqlText(currentMonitorName))))
                            ' A matching name triggers the overwrite prompt; No and Cancel are
                            ' both treated as "do not overwrite".
                            If reader.Read Then
                                Dim msg As String = String.Format(MLString.ml_string(1037, "A monitor named {0} already exists. Do you wish to continue and overwrite the existing monitor?"), currentMonitorName)
                                If CustomMessageBoxController.ShowMessage(CType(Me.View, Windows.Forms.ContainerControl), _
                                                              msg, _
                                                              String.Empty, _
                                                              MLString.ml_string(1038, "Import monitor"), _
                                                              Windows.Forms.MessageBoxButtons.YesNoCancel, _
                                                              Windows.Forms.MessageBoxIcon.Question, False, True) = Windows.Forms.DialogResult.Yes Then

                                    'Yes to overwirte.... Delete the current monitor
                                    MonitorBL.MonitorViews.DeleteMonitor(reader.Item("ViewID").ToString)

                                Else
                                    ' Rows already inserted for earlier monitors in the same file
                                    ' stay in the database after this abort.
                                    CustomMessageBoxController.ShowMessage(CType(Me.View, Windows.Forms.ContainerControl), _
                                                                  MLString.ml_string(1039, "The import has been aborted"), _
                                                                  String.Empty, _
                                                                  MLString.ml_string(1040, "Import Monitor"), _
                                                                  Windows.Forms.MessageBoxButtons.OK, _
                                                                  Windows.Forms.MessageBoxIcon.Information, False, True)

                                    Return
                                End If
                            End If

                            ' A fresh ViewID is created even after an overwrite, and every
                            ' following element row is linked to it.
                            currentMonitorGuid = Guid.NewGuid.ToString

                            sql = New System.Text.StringBuilder
                            sql.AppendLine("Insert into MonitorViews (ViewID, Name, ControllerName, ControllerAddress) values (")
                            sql.AppendLine(String.Format("'{0}'", currentMonitorGuid))
                            sql.AppendLine(String.Format(", '{0}'", SqlText(currentMonitorName)))
                            sql.AppendLine(String.Format(", '{0}'", SqlText(row.Field(Of String)("ControllerName"))))
                            sql.AppendLine(String.Format(", '{0}')", SqlText(row.Field(Of String)("ControllerAddress"))))

                            db.ExecuteQuery(sql.ToString)
                        End Using
                    End If

                    ' Elements are inserted only after a monitor record exists for them.
                    If Not String.IsNullOrEmpty(currentMonitorGuid) Then
                        ' The unquoted word NULL makes EngUnitID an SQL null when the row has no
                        ' units; otherwise it holds a quoted GUID.
                        Dim unitGuid As String = "NULL"

                        'Add the engineering unit if needed
                        If Not row.IsNull("StringUnits") Then
                            unitGuid = String.Concat("'", Guid.NewGuid.ToString, "'")

                            sql = New System.Text.StringBuilder
                            sql.AppendLine("Insert into EngineeringUnits (EngUnitID, StringUnits, Offset, ScaleFactor, Precision) values (")
                            sql.AppendLine(String.Format("{0}, ", unitGuid))
                            sql.AppendLine(String.Format("'{0}', ", SqlText(row.Field(Of String)("StringUnits"))))
                            ' Field(Of Integer) throws InvalidCastException if the cell is DBNull,
                            ' so the units columns other than StringUnits must have values.
                            sql.AppendLine(String.Format("'{0}', ", row.Field(Of Integer)("Offset")))
                            sql.AppendLine(String.Format("'{0}', ", row.Field(Of Single)("ScaleFactor")))
                            sql.AppendLine(String.Format("'{0}') ", row.Field(Of Integer)("Precision")))

                            db.ExecuteQuery(sql.ToString)
                        End If

                        'Add the monitor element
                        sql = New System.Text.StringBuilder
                        ' The element GUID is kept so the optional update below can target exactly
                        ' this row.
                        Dim currentElementGuid As Guid = Guid.NewGuid
                        sql.AppendLine("Insert into MonitorElements (ElementID, ViewID, EntryIndex, Name, ElementTypeID, ")
                        sql.AppendLine("Address, DataType, DisplayType, BlockNumber, PortNumber, EngUnitID) values (")
                        sql.AppendLine(String.Format("'{0}', ", currentElementGuid))
                        sql.AppendLine(String.Format("'{0}', ", currentMonitorGuid))
                        ' The file's EntryIndex is kept as is, unlike the legacy import, which
                        ' renumbers entries.
                        sql.AppendLine(String.Format("'{0}', ", row.Field(Of Integer)("EntryIndex")))
                        sql.AppendLine(String.Format("'{0}', ", SqlText(row.Field(Of String)("Name"))))
                        sql.AppendLine(String.Format("'{0}', ", row.Field(Of Integer)("ElementTypeID")))
                        sql.AppendLine(String.Format("'{0}', ", SqlText(row.Field(Of String)("Address"))))
                        sql.AppendLine(String.Format("'{0}', ", row.Field(Of Integer)("DataType")))
                        sql.AppendLine(String.Format("'{0}', ", row.Field(Of Integer)("DisplayType")))
                        sql.AppendLine(String.Format("'{0}', ", row.Field(Of Integer)("BlockNumber")))
                        sql.AppendLine(String.Format("'{0}' ", row.Field(Of Integer)("PortNumber")))
                        sql.AppendLine(String.Format(", {0}) ", unitGuid))

                        db.ExecuteQuery(sql.ToString())

                        'Are there modbus settings?
                        If dt.Columns.Contains(AppTables.MonitorElements.ControllerId.ToString) Then
                            'There is ... this could be importing a monitor that was exported from a version of BP that supported modbus controllers
                            sql = New System.Text.StringBuilder
                            ' The column is created for each element only when the file has a
                            ' ControllerId column. RegSize, SizeInBytes and SwapRegisters are then
                            ' read without their own check, and their values are written as
                            ' unquoted integers.
                            sql.AppendLine("Update MonitorElements")
                            sql.AppendFormat("set {0} = {1} ", AppTables.MonitorElements.ControllerId.ToString, row.Field(Of Integer)(AppTables.MonitorElements.ControllerId.ToString))
                            sql.AppendFormat(", {0} = {1}", AppTables.MonitorElements.RegSize.ToString, row.Field(Of Integer)(AppTables.MonitorElements.RegSize.ToString))
                            sql.AppendFormat(", {0} = {1}", AppTables.MonitorElements.SizeInBytes.ToString, row.Field(Of Integer)(AppTables.MonitorElements.SizeInBytes.ToString))
                            sql.AppendFormat(", {0} = {1}", AppTables.MonitorElements.SwapRegisters.ToString, row.Field(Of Integer)(AppTables.MonitorElements.SwapRegisters.ToString))
                            ' Both ElementID and ViewID are matched, so only the row just inserted
                            ' is changed.
                            sql.AppendFormat(" where {0} = '{1}'", AppTables.MonitorElements.ElementID.ToString, currentElementGuid)
                            sql.AppendFormat(" and {0} = '{1}'", AppTables.MonitorElements.ViewID.ToString, currentMonitorGuid)

                            db.ExecuteQuery(sql.ToString)
                        End If
                    End If
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Import a monitor from the legacy BESTCOMS format.
    ''' </summary>
    ''' <param name="fileName">the file to import</param>
    Private Sub ImportLegacyFormat(fileName As String)
        ' Imports a legacy .mon file through the device plugin. If a monitor with the same title
        ' already exists, nothing is inserted and no prompt is shown.
        Dim legacyMonitor As Monitor = _plugin.ImportMonitor(fileName)
        ' One ViewID is used for the monitor record and for every element inserted below.
        Dim monitorGuid As Guid = Guid.NewGuid

        Using db As New AppDatabase
            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableWhereCommand("MonitorViews", _
                                                                                          String.Format("Name='{0}'", SqlText(legacyMonitor.Title))))
                ' Only a title not yet in MonitorViews leads to the inserts below.
                If Not reader.Read Then
                    'Build sql string to insert monitor record
                    Dim sql As New System.Text.StringBuilder
                    sql.AppendLine("Insert into MonitorViews (ViewID, Name, ControllerName, ControllerAddress) values (")
                    sql.AppendLine(String.Format("'{0}'", monitorGuid.ToString))
                    sql.AppendLine(String.Format(", '{0}'", SqlText(legacyMonitor.Title)))
                    sql.AppendLine(String.Format(", '{0}'", SqlText(legacyMonitor.ControllerName)))
                    ' The bridge number is stored as hex padded to four digits, e.g. 26 becomes
                    ' "1A" and then "001A".
                    sql.AppendLine(String.Format(", '{0}')", legacyMonitor.BridgeNumber.ToString("X").PadLeft(4, CChar("0"))))

                    db.ExecuteQuery(sql.ToString)

                    ' Counts only non-empty entries, so EntryIndex runs from 0 without gaps;
                    ' entries Coil, Empty, Holding get indices 0 and 1.
                    Dim index As Integer = 0
                    For Each element As MonitorEntry In legacyMonitor.Entries
                        If Not element.EntryType = MonitorEntryType.Empty Then
                            ' Memory is the fallback for any entry type not listed in the Select
                            ' Case.
                            Dim entryElementType As MonitorControl.ElementType = MonitorControl.ElementType.Memory
                            Select Case element.EntryType
                                Case MonitorEntryType.Coil
                                    entryElementType = MonitorControl.ElementType.Coil
                                Case MonitorEntryType.Holding
                                    entryElementType = MonitorControl.ElementType.HoldingRegister
                                Case MonitorEntryType.Input
                                    entryElementType = MonitorControl.ElementType.Input
                                Case MonitorEntryType.Private
                                    entryElementType = MonitorControl.ElementType.Memory
                                Case MonitorEntryType.Public
                                    entryElementType = MonitorControl.ElementType.Output
                            End Select

                            ' The placeholder is written to SQL only if units are found, which
                            ' replaces it with a GUID.
                            Dim engUnitID As String = " "
                            Dim goodUnits As Boolean = False

                            'Add the engineering unit if needed
                            If Not element.EngUnits Is Nothing Then
                                engUnitID = Guid.NewGuid.ToString

                                sql = New System.Text.StringBuilder
                                sql.AppendLine("Insert into EngineeringUnits (EngUnitID, StringUnits, Offset, ScaleFactor, Precision) values (")
                                sql.AppendLine(String.Format("'{0}', ", engUnitID))
                                sql.AppendLine(String.Format("'{0}', ", SqlText(element.EngUnits.StringUnits)))
                                sql.AppendLine(String.Format("'{0}', ", element.EngUnits.Offset))
                                sql.AppendLine(String.Format("'{0}', ", element.EngUnits.ScaleFactor))
                                sql.AppendLine(String.Format("'{0}') ", element.EngUnits.Precision))

                                db.ExecuteQuery(sql.ToString)

                                goodUnits = True
                            End If

                            sql = New System.Text.StringBuilder
                            sql.AppendLine("Insert into MonitorElements (ElementID, ViewID, EntryIndex, Name, ElementTypeID, ")
                            ' The column list and the value list both depend on goodUnits, so the
                            ' counts match. Without units, EngUnitID is left out and the table
                            ' default applies.
                            If goodUnits = True Then
                                sql.AppendLine("Address, DataType, DisplayType, BlockNumber, PortNumber, EngUnitID) values (")
                            Else
                                sql.AppendLine("Address, DataType, DisplayType, BlockNumber, PortNumber) values (")
                            End If
                            sql.AppendLine(String.Format("'{0}', ", Guid.NewGuid))
                            sql.AppendLine(String.Format("'{0}', ", monitorGuid.ToString))
                            sql.AppendLine(String.Format("'{0}', ", index.ToString))
                            sql.AppendLine(String.Format("'{0}', ", SqlText(element.Name)))
                            ' The element type is stored as its integer enum value.
                            sql.AppendLine(String.Format("'{0}', ", Convert.ToInt32(entryElementType)))
                            ' The address is stored as hex padded to eight digits, e.g. 4096
                            ' becomes "1000" and then "00001000".
                            sql.AppendLine(String.Format("'{0}', ", element.Address.ToString("X").PadLeft(8, CChar("0"))))
                            sql.AppendLine(String.Format("'{0}', ", Convert.ToInt32(element.DataType)))
                            sql.AppendLine(String.Format("'{0}', ", Convert.ToInt32(element.DisplayType)))
                            sql.AppendLine(String.Format("'{0}', ", element.BlockNumber.ToString))
                            sql.AppendLine(String.Format("'{0}' ", element.PortNumber.ToString))
                            If goodUnits = True Then
                                sql.AppendLine(String.Format(", '{0}') ", engUnitID))
                            Else
                                sql.AppendLine(")")
                            End If

                            db.ExecuteQuery(sql.ToString)

                            ' The index advances only after an insert, which keeps entry numbers
                            ' gap-free.
                            index += 1
                        End If
                    Next
                End If
            End Using
        End Using

        legacyMonitor = Nothing
    End Sub
End Class
