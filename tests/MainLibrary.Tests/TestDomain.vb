Imports System.Data.Common
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' A device domain as a plugin makes one: the program's BaseDomain with a device over ccTool, a
''' device database the test fills, and its screens looked up in this test assembly first.
''' </summary>
Friend Class TestDomain
    Inherits BaseDomain

    ''' <summary>
    ''' Set by the Device property on first read. WithEvents lets _device_InitializationComplete
    ''' pick up the device's InitializationComplete event for whichever instance is stored here.
    ''' </summary>
    Private WithEvents _device As IDevice
    ''' <summary>
    ''' One instance for the domain's whole life, so every ProgramData read returns the same fixed
    ''' identity (DECS-2100, Device.dat, MainLibrary.Tests).
    ''' </summary>
    Private ReadOnly _programData As New TestProgramData()
    ''' <summary>
    ''' Stays False unless the InitializationComplete handler runs with an uncancelled event. The
    ''' settings-file constructor throws when it is still False after Initialize.
    ''' </summary>
    Private _opened As Boolean

    ''' <summary>Opens the settings file as the shell's Open command does.</summary>
    Friend Sub New(ByVal settingsFile As String)
        ' The base gets a fresh ccTool whose user may change settings, so file edits made through
        ' the domain are not blocked by security level.
        MyBase.New(LoggedOnTool(), Nothing)
        ' File method with the configuration-file-dialog command and a FileName already filled in:
        ' the file is named here instead of being picked in a dialog.
        ConnectionParms = New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.File, .ConnectionCommand = ConnectionCommand.ShowConfigurationFileDialog, .FileName = settingsFile}
        ' ConnectionParms must be set before this call, since Initialize is what acts on them. The
        ' check below relies on the device's InitializationComplete handler having run during this
        ' call.
        ProcessShellCommand(ShellCommands.Command.Initialize)
        ' Reached with _opened False both when the event came cancelled and when it never came, so
        ' either way the test stops here instead of using a half-opened domain.
        If Not _opened Then Throw New InvalidOperationException("settings file not opened")
    End Sub

    ''' <summary>Connects with the given parameters as the shell's Connect does; Reported tells whether the device said it had ended.</summary>
    Friend Sub New(ByVal parms As IConnectionParms)
        ' Same base setup as the file constructor, so the two domains differ only in their
        ' connection parameters.
        MyBase.New(LoggedOnTool(), Nothing)
        ConnectionParms = parms
        ' No check follows: the caller reads Reported, and the domain can be built even when the
        ' device never reports its initialization.
        ProcessShellCommand(ShellCommands.Command.Initialize)
    End Sub

    ''' <summary>
    ''' Auto-property whose backing field _Reported is written by the InitializationComplete
    ''' handler; False until that event is raised, whether or not it was cancelled.
    ''' </summary>
    Friend ReadOnly Property Reported As Boolean

    ''' <summary>ccTool with a user logged on at a level that may change settings.</summary>
    Friend Shared Function LoggedOnTool() As Basler.BESTCOMSPro.ccTool.Shell.IccTool
        ' Invariant culture keeps number and text formats the same on every test machine.
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        ' The enum value is cast to a byte because AppSecurity stores the level as a byte.
        tool.AppSecurity.SecurityLevel = CByte(Basler.BESTCOMSPro.Utilities.SecurityLevel.Change)
        Return tool
    End Function

    ''' <summary>
    ''' _device is stored before InitializeDevice runs, so any read of Device made during
    ''' initialization gets this same instance instead of creating a second BaslerDevice.
    ''' </summary>
    Protected Overrides ReadOnly Property Device As IDevice
        Get
            If _device Is Nothing Then
                _device = New BaslerDevice(Me, ccTool)
                InitializeDevice()
            End If
            Return _device
        End Get
    End Property

    ''' <summary>
    ''' A cancelled event means the device refused or failed initialization: _opened becomes False,
    ''' while Reported is set True in either case.
    ''' </summary>
    Private Sub _device_InitializationComplete(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles _device.InitializationComplete
        _opened = Not e.Cancel
        _Reported = True
    End Sub

    Public Overrides ReadOnly Property ProgramData As IProgramData
        Get
            Return _programData
        End Get
    End Property

    ''' <summary>The device database; set before the first screen is made.</summary>
    Friend Property DatabaseFile As String

    ''' <summary>
    ''' Returns Nothing until a test sets DatabaseFile, which DeviceAppDomain does right after the
    ''' base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property DatabaseFileNamenPath As String
        Get
            Return DatabaseFile
        End Get
    End Property

    ''' <summary>
    ''' The test namespace is put at index 0, so screen classes are looked up in this test assembly
    ''' before the namespaces the base lists.
    ''' </summary>
    Protected Overrides ReadOnly Property NamespaceSearchList As List(Of String)
        Get
            Dim list As List(Of String) = MyBase.NamespaceSearchList
            list.Insert(0, GetType(TestDomain).Namespace)
            Return list
        End Get
    End Property

    ''' <summary>
    ''' Makes a device database with the tables the screens read, holding the given rows
    ''' (table name, then the row's values in column order).
    ''' </summary>
    Friend Shared Function MakeDatabase(ByVal ParamArray rows As Object()()) As String
        ' A GUID name gives each call its own temporary database file, so tests never share one.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".dat")
        ' CreateNew makes an empty file and throws if one already exists; it is closed at once so
        ' MainDatabase opens an existing, unlocked file.
        IO.File.Open(file, FileMode.CreateNew).Dispose()
        Using db As New MainDatabase(file)
            ' The INSERTs below give no column list, so each row's values must follow the column
            ' order written here.
            For Each table As String In {
                "ObjDefs (Key nvarchar(50), SubKey nvarchar(50), BlockName nvarchar(50), BlockNumber int, BlockVersion nvarchar(10), PortNameRef nvarchar(50), PortNum int, IOType int)",
                "ObjDefsCompatibility (ObjDefKey nvarchar(50), ObjDefSubKey nvarchar(50), Key nvarchar(50), SubKey nvarchar(50), BlockNumber int, BlockVersion int, BlockRevision int)",
                "ListMappings (Key nvarchar(50), Value nvarchar(50), SortOrder int, DescriptionID int, Description nvarchar(100))",
                "UIScreenDef (ScreenID int, ControllerName nvarchar(100), ViewName nvarchar(100))",
                "UIScreenDefControls (ID int, ScreenID int, UIView nvarchar(100), UIElement nvarchar(100), ControlType nvarchar(100), ControlOrder int, ContainerID int)",
                "UIScreenDefContainers (ID int, ScreenID int, ContainerTypeID int, ContainerOrder int, AreaName nvarchar(100), ParentAreaName nvarchar(100))",
                "UIScreenDefContainerProperties (ContainerID int, PropertyType int, StringID int, ValueString nvarchar(100), Value nvarchar(100))",
                "UIScreenDefControlProperties (ControlID int, PropertyType int, StringID int, ValueString nvarchar(100), Value nvarchar(100))",
                "UiBindings (BindingID int, Key nvarchar(50), SubKey nvarchar(50), UIView nvarchar(100), UIElement nvarchar(100))",
                "UIBindingProperties (UID int, BindingID int, PropertyTYpe int, StringID int, ValueString nvarchar(100), Value nvarchar(100))",
                "UIAssignmentList (AssignmentID int, Category nvarchar(50), Name nvarchar(50), NameIntlID int, BlockName nvarchar(50), BlockNum int, BlockVersion int, DescRef nvarchar(50), PortNum int, IOType int)",
                "UIAssignmentListProperties (PropertyID int, AssignmentID int, PropertyType int, StringID int, ValueString nvarchar(100), Value nvarchar(100))",
                "UIBindingFormulas (FormulaID int, FormulaName nvarchar(50), Definition nvarchar(200))"}
                db.ExecuteQuery("CREATE TABLE " & table)
            Next
            ' Each row is the table name followed by its values. For example, {"UIScreenDef", 1,
            ' "DiagramViewController", "DiagramView"} becomes INSERT INTO UIScreenDef VALUES (@p1,
            ' @p2, @p3). With no rows at all, only the empty tables are made.
            For Each row As Object() In rows
                Using command As DbCommand = db.Connection.CreateCommand()
                    Dim names As New List(Of String)
                    ' Starts at 1 because element 0 is the table name; the parameter numbers
                    ' therefore match the value positions.
                    For i As Integer = 1 To row.Length - 1
                        Dim parameter As DbParameter = command.CreateParameter()
                        parameter.ParameterName = "@p" & i
                        parameter.Value = row(i)
                        command.Parameters.Add(parameter)
                        names.Add(parameter.ParameterName)
                    Next
                    ' The table name is written into the SQL text since it cannot be a parameter;
                    ' the values are passed as the parameters @p1, @p2 and so on.
                    command.CommandText = String.Format("INSERT INTO {0} VALUES ({1})", row(0), String.Join(", ", names))
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return file
    End Function
End Class

''' <summary>
''' Fixed program identity for the domain: a DECS-2100 with MainLibrary.Tests as both namespaces;
''' every settable flag keeps its default False, 0 or Nothing.
''' </summary>
Friend Class TestProgramData
    Implements IProgramData

    Public Property InternalVersion As Integer Implements IProgramData.InternalVersion
    Public Property UpgradeDataFileVersion As String Implements IProgramData.UpgradeDataFileVersion
    Public Property UpgradeFileExists As Boolean Implements IProgramData.UpgradeFileExists
    Public Property UpgradeFileName As String Implements IProgramData.UpgradeFileName
    Public Property DisplayBetaString As Boolean Implements IProgramData.DisplayBetaString
    Public Property InEditMode As Boolean Implements IProgramData.InEditMode
    Public Property InTestMode As Boolean Implements IProgramData.InTestMode
    Public Property InDeveloperMode As Boolean Implements IProgramData.InDeveloperMode
    Public Property InEmulationMode As Boolean Implements IProgramData.InEmulationMode
    Public ReadOnly Property DataFileVersion As String = "1" Implements IProgramData.DataFileVersion
    Public ReadOnly Property DeviceName As String = "DECS-2100" Implements IProgramData.DeviceName
    Public ReadOnly Property DatabaseFileName As String = "Device.dat" Implements IProgramData.DatabaseFileName
    Public ReadOnly Property InBetaMode As Boolean Implements IProgramData.InBetaMode
    Public ReadOnly Property PackageFileCC As Integer Implements IProgramData.PackageFileCC
    Public ReadOnly Property ProgramCC As Integer Implements IProgramData.ProgramCC
    Public ReadOnly Property ShellCCVersion As Integer Implements IProgramData.ShellCCVersion
    Public ReadOnly Property AppNamespace As String = "MainLibrary.Tests" Implements IProgramData.AppNamespace
    Public ReadOnly Property RootNamespace As String = "MainLibrary.Tests" Implements IProgramData.RootNamespace
    Public ReadOnly Property DeviceLanguageIsEnabled As Boolean Implements IProgramData.DeviceLanguageIsEnabled
    Public ReadOnly Property ConnList As ConnectionMethod Implements IProgramData.ConnList
    Public ReadOnly Property DeviceTypeName As String = "DECS-2100" Implements IProgramData.DeviceTypeName
End Class
