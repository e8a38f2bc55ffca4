' Holds the device data a project carries besides its blocks: positioned text comments for each
' diagram, the device information record, diagram page settings and engineering-unit records.
' CommentBlock, CommentBlockCollection and EngineerUnits persist themselves through an Archive,
' writing a version number first and then reading fields back in exactly the order they were
' written. DeviceInfo owns the shared tables and lazily creates one DiagramContext per
' configuration type on first request. Each DiagramContext lazily creates the
' CommentBlockCollection for its diagram, and EngineerUnits can also be filled by parsing raw
' bytes read from the device.
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Point
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX


''' <summary>
''' A text note placed at a point on a diagram, identified by a short id and stored as one record in
''' an archive.
''' </summary>
Public Class CommentBlock
    Implements ICommentBlock
    Implements IArchiveSerialization
#Region " Declarations "
    ''' <summary>
    ''' Written ahead of every stored comment so that later readers can tell the record layout
    ''' apart.
    ''' </summary>
    Const CURRENT_VERSION_NUM As Short = 1

    Private ReadOnly _device As IDevice
    Private _id As Short
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.CommentBlock")
#End Region

#Region " Properties "
    Public Property Text As String Implements ICommentBlock.Text
    Public Property ConfigurationType As ConfigType Implements ICommentBlock.ConfigurationType
    Public ReadOnly Property Id As Short Implements ICommentBlock.Id
        Get
            Return _id
        End Get
    End Property

    Public Property Origin As System.Drawing.Point Implements ICommentBlock.Origin

#End Region

    ''' <summary>
    ''' Used when loading from an archive; Id stays 0 and Text stays Nothing until Serialize reads
    ''' them.
    ''' </summary>
    Friend Sub New(device As IDevice)
        _device = device
    End Sub

    ''' <summary>
    ''' Takes the id, text and position from the supplied CommentInfo.
    ''' </summary>
    Friend Sub New(device As IDevice, info As CommentInfo)
        _device = device
        _id = info.Id
        Text = info.Text
        Origin = info.Coordinate
    End Sub

    Private Sub New()

    End Sub

#Region " Archive Serialization "
    ''' <summary>
    ''' Stores or loads one comment depending on the archive direction; the read branch must consume
    ''' fields in the same order as the write branch (version, id, X, Y, text), or every later
    ''' record in the stream is misaligned.
    ''' </summary>
    Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
        If ar.IsStoring Then
            ar.Write(CURRENT_VERSION_NUM)
            ar.Write(Id)
            ar.Write(Origin.X)
            ar.Write(Origin.Y)
            ar.Write(Text)
        Else
            Dim version As Short
            ' The version value is read to advance past it; the layout that follows is read the
            ' same way for any version.
            ar.Read(version)

            ar.Read(_id)
            Dim x As Integer
            ar.Read(x)
            Dim y As Integer
            ar.Read(y)
            ' Point is a structure, so X and Y are collected separately and the whole Origin is
            ' replaced at once.
            Origin = New System.Drawing.Point(x, y)
            ar.Read(Text)
        End If
    End Sub
#End Region
End Class


''' <summary>
''' Ordered list of the comments on one diagram, looked up by id and saved as a count followed by
''' each comment's own record.
''' </summary>
Public Class CommentBlockCollection
    Implements ICommentBlockCollection
    Implements IArchiveSerialization

#Region " Declarations "
    Const CURRENT_VERSION_NUM As Short = 1

    Private ReadOnly _device As IDevice
    ''' <summary>
    ''' Insertion order is kept, and it is the order used when saving.
    ''' </summary>
    Private ReadOnly _list As New System.Collections.Generic.List(Of ICommentBlock)
#End Region

#Region " Constructors "

    Friend Sub New(device As IDevice)
        _device = device
    End Sub

    Private Sub New()
    End Sub

#End Region

#Region " Methods "

    Public Function Count() As Integer Implements ICommentBlockCollection.Count
        Return _list.Count
    End Function

    ''' <summary>
    ''' Linear scan; the Integer argument is compared against each block's Short Id.
    ''' </summary>
    Public Function Exists(id As Integer) As Boolean Implements ICommentBlockCollection.Exists
        Return (From entry As ICommentBlock In _list _
               Where entry.Id = id _
               Select entry).Any
    End Function

    ''' <summary>
    ''' Returns the first block with a matching id, or Nothing when there is none, so a duplicate id
    ''' hides the later entries.
    ''' </summary>
    Public Function GetComment(id As Integer) As ICommentBlock Implements ICommentBlockCollection.GetComment
        Return (From entry As ICommentBlock In _list _
               Where entry.Id = id _
               Select entry).FirstOrDefault
    End Function

    ''' <summary>
    ''' No duplicate check is made, so callers that need unique ids should test Exists first.
    ''' </summary>
    Friend Sub Add(block As ICommentBlock)
        _list.Add(block)
    End Sub
#End Region

#Region " IEnumerable "

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of ICommentBlock) Implements System.Collections.Generic.IEnumerable(Of ICommentBlock).GetEnumerator
        Return _list.GetEnumerator
    End Function

    Private Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return _list.GetEnumerator
    End Function

#End Region

#Region " Serialization "
    ''' <summary>
    ''' Saves a version, the block count and then each block; loading clears the list first and
    ''' rebuilds it from the stream.
    ''' </summary>
    Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize

        If ar.IsStoring Then
            ar.Write(CURRENT_VERSION_NUM)
            ar.Write(Count)
            ' The loop variable is typed as CommentBlock, so every stored entry must be that
            ' concrete class or the implicit cast throws.
            For Each entry As CommentBlock In Me
                entry.Serialize(ar)
            Next
        Else
            ' Clearing first means loading replaces the contents rather than appending to them.
            _list.Clear()

            Dim version As Short
            Dim listCount As Integer
            ' An end of stream is absorbed in the Catch below, so the caller keeps whatever blocks
            ' were completely added before the data ran out; a file holding neither version nor
            ' count gives an empty collection.
            Try
                ar.Read(version)
                ar.Read(listCount)
                For i As Integer = 1 To listCount
                    ' Each block is created with this collection's device and then reads its own
                    ' record from the archive.
                    Dim block As New CommentBlock(_device)
                    block.Serialize(ar)
                    Add(block)
                Next
            Catch ex As EndOfStreamException
                ' We might get this in older, erroneous project files.
                If version = 0 AndAlso listCount = 0 Then
                    ' This would happen with 2.0 EE or 2.5 files, which did not store version or count.
                    ' Do nothing, we return an empty collection.
                End If
            End Try
        End If
    End Sub
#End Region

End Class

''' <summary>
''' Carries the configuration type and the engineering-units display flag that lists and views use
''' to decide what data they show.
''' </summary>
Friend Class Context
    Implements IContext

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies only ConfigurationType from the given context; ShowEngineerUnits keeps its default of
    ''' False, and a Nothing argument leaves both at their defaults.
    ''' </summary>
    Public Sub New(flags As IContext)
        If flags IsNot Nothing Then
            ConfigurationType = flags.ConfigurationType
        End If
    End Sub

    Public Property ConfigurationType As ConfigType _
        Implements IContext.ConfigurationType

    Public Property ShowEngineerUnits As Boolean _
        Implements IContext.ShowEngineerUnits

    ''' <summary>
    ''' Copies both settings; unlike the constructor there is no Nothing check, so the argument must
    ''' be set.
    ''' </summary>
    Public Sub SetContext(context As IContext) Implements IContext.SetContext
        ConfigurationType = context.ConfigurationType
        ShowEngineerUnits = context.ShowEngineerUnits
    End Sub

End Class

#Region " Delete "


''' <summary>
''' Central record for one device, owning its product information, tables, user definitions,
''' hardware symbols, block list, per-configuration names and diagram settings, and its connection.
''' </summary>
Friend Class DeviceInfo
    Implements IDeviceInfo


#Region " Declarations "

    ''' <summary>
    ''' Created on first use by the Assignments property.
    ''' </summary>
    Private _assignments As AssignmentCollection

    Private _blockList As BlockList
    Private _Connection As IConnection
    Private ReadOnly _blockIndexTable As New BlockIndexTable
    Private ReadOnly _configTable As New ConfigTable
    Private ReadOnly _device As IDevice
    Private ReadOnly _hardwareSymbols As New HardwareSymbols
    Private ReadOnly _prodInfo As New ProductInfo
    Private ReadOnly _tableOfTables As New TableOfTables
    Private ReadOnly _userDefs As New UserDefinitions
    Private disposedValue As Boolean
    Private ReadOnly _configNames As New Dictionary(Of ConfigType, String)
    Private ReadOnly _diagramInfo As New Dictionary(Of ConfigType, DiagramContext)
#End Region

#Region " Constructors "

    Public Sub New(device As IDevice)
        _device = device
    End Sub

    Private Sub New()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>Returns the device's assigment information.</summary>
    Friend ReadOnly Property Assignments() As AssignmentCollection
        Get
            ' Lazy creation lets the collection be built with the device reference held by this
            ' instance.
            If _assignments Is Nothing Then
                _assignments = New AssignmentCollection(_device)
            End If
            Return _assignments
        End Get
    End Property

    Public ReadOnly Property BlockIndexTable As BlockIndexTable _
        Implements IDeviceInfo.BlockIndexTable
        Get
            Return _blockIndexTable
        End Get
    End Property

    ''' <summary>
    ''' Goes through the indexed property, so reading it resets the shared list's context to
    ''' ConfigType.None.
    ''' </summary>
    Public ReadOnly Property BlockList As BlockList Implements IDeviceInfo.BlockList
        Get
            Return Me.BlockList(ConfigType.None)
        End Get
    End Property

    ''' <summary>
    ''' A single BlockList instance is shared by all configurations; each call overwrites its
    ''' context's ConfigurationType, so a reference taken earlier sees the configuration of the most
    ''' recent call.
    ''' </summary>
    Public ReadOnly Property BlockList(config As ConfigType) As BlockList
        Get
            If _blockList Is Nothing Then _blockList = New BlockList(_device)
            _blockList.Context.ConfigurationType = config
            Return _blockList
        End Get
    End Property

    ''' <summary>
    ''' Getter for a configuration that was never set returns Nothing, not String.Empty, because
    ''' Dictionary.TryGetValue overwrites the out value with the default when the key is missing.
    ''' </summary>
    Public Property ConfigName(config As ConfigType) As String Implements IDeviceInfo.ConfigName
        Get
            Dim value As String = String.Empty
            _configNames.TryGetValue(config, value)
            Return value
        End Get
        Set(value As String)
            _configNames(config) = value
        End Set
    End Property

    Public ReadOnly Property ConfigTable As ConfigTable Implements IDeviceInfo.ConfigTable
        Get
            Return _configTable
        End Get
    End Property

    Public Property Connection As IConnection Implements IDeviceInfo.Connection
        Get
            Return _Connection
        End Get
        Set(value As IConnection)
            _Connection = value
        End Set
    End Property

    Public Property DeviceType As String Implements IDeviceInfo.DeviceType

    ''' <summary>
    ''' Never returns Nothing: the first request for a configuration creates and caches a
    ''' DiagramContext, so even reading, as the report does, adds entries.
    ''' </summary>
    Public ReadOnly Property DiagramInfo(config As ConfigType) As DiagramContext Implements IDeviceInfo.DiagramInfo
        Get
            Dim value As DiagramContext = Nothing
            If Not _diagramInfo.TryGetValue(config, value) Then
                value = New DiagramContext(_device)
                _diagramInfo(config) = value
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property HardwareSymbols As HardwareSymbols Implements IDeviceInfo.HardwareSymbols
        Get
            Return _hardwareSymbols
        End Get
    End Property

    Public Property IsLegacyFormat As Boolean Implements IDeviceInfo.IsLegacyFormat

    Public ReadOnly Property ProductInfo As ProductInfo Implements IDeviceInfo.ProductInfo
        Get
            Return _prodInfo
        End Get
    End Property

    Public Property ReleaseFileTime As Date Implements IDeviceInfo.ReleaseFileTime

    Public ReadOnly Property TableOfTables As TableOfTables Implements IDeviceInfo.TableOfTables
        Get
            Return _tableOfTables
        End Get
    End Property

    Public Property TimePerSlice As Short Implements IDeviceInfo.TimePerSlice

    Public ReadOnly Property UserDefinitions As UserDefinitions Implements IDeviceInfo.UserDefinitions
        Get
            Return _userDefs
        End Get
    End Property

    Public Property ValidationMode As ValidateMode Implements IDeviceInfo.ValidationMode

#End Region


#Region " Methods "

    ''' <summary>
    ''' Builds a multi-line text dump covering the diagram settings of the File, RAM and Flash
    ''' configurations, the product versions, user definitions, config table entries and each
    ''' block's own report.
    ''' </summary>
    Friend Function GetDetailReport() As String

        Dim builder As New System.Text.StringBuilder
        ' Any configuration that is neither Flash nor RAM, here only FileConfig, keeps the label
        ' File, giving lines such as "RAM:" followed by tab-indented settings.
        For Each config As ConfigType In {ConfigType.FileConfig, ConfigType.RamConfig, ConfigType.FlashConfig}
            Dim configName = "File"
            If config = ConfigType.FlashConfig Then
                configName = "Flash"
            ElseIf config = ConfigType.RamConfig Then
                configName = "RAM"
            End If

            builder.AppendFormat("{0}:", configName)
            builder.AppendFormat("{0}Config: {1}", vbTab, _
                                 Me.ConfigName(config))
            builder.AppendLine()
            builder.AppendFormat("{0}Doc Size: ({1}, {2})", vbTab, _
                                 DiagramInfo(config).PaletteSize.Width, _
                                 DiagramInfo(config).PaletteSize.Height)
            builder.AppendLine()

            builder.AppendFormat("{0}Paper Size: ({1}, {2})", vbTab, _
                                 DiagramInfo(config).PaperSize.Width, _
                                 DiagramInfo(config).PaperSize.Height)
            builder.AppendLine()
            builder.AppendFormat("{0}Is Custom Size: {1}", vbTab, _
                                 DiagramInfo(config).IsCustomSize)
            builder.AppendLine()
            builder.AppendFormat("{0}Show Page Breaks: {1}", vbTab, _
                                 DiagramInfo(config).ShowPageBreaks)
            builder.AppendLine()
        Next
        builder.AppendFormat("Controller Type: {0}", ProductInfo.ControllerType)
        builder.AppendLine()
        ' Legacy devices list the boot version as a comm board version and use the False
        ' formatting of both versions; other devices use the True formatting and label them App
        ' and Boot.
        If ProductInfo.IsLegacyDevice Then
            builder.AppendFormat("Comm Board Version: {0}  {1}", _
                                 ProductInfo.FormattedBootVersion(False), _
                                 ProductInfo.GetBootVersionDate.ToShortDateString)
            builder.AppendLine()
            builder.AppendFormat("sw Version: {0}  {1}", _
                                 ProductInfo.FormattedAppVersion(False), _
                                 ProductInfo.GetAppVersionDate.ToShortDateString)
            builder.AppendLine()
        Else
            builder.AppendFormat("App Version: {0}  {1}", _
                     ProductInfo.FormattedAppVersion(True), _
                     ProductInfo.GetAppVersionDate.ToShortDateString)
            builder.AppendLine()
            builder.AppendFormat("Boot Version: {0}  {1}", _
                                 ProductInfo.FormattedBootVersion(True), _
                                 ProductInfo.GetBootVersionDate.ToShortDateString)
            builder.AppendLine()
        End If
        builder.AppendFormat("Release File Time: {0}", ReleaseFileTime)
        builder.AppendLine()
        builder.AppendFormat("User Definitions: {0}", UserDefinitions.ToString)
        builder.AppendLine()
        For Each entry As IUserDefinition In UserDefinitions
            builder.AppendFormat("{0}{1} - {2}.", vbTab, _
                                 entry.Name, _
                                 entry.Description)
            builder.AppendLine()
        Next
        builder.Append("Config Entries:")
        builder.AppendLine()
        For Each entry As ConfigEntry In ConfigTable
            builder.AppendFormat("{0}{1} - Type: {2}.  Code: {3}. IsFixed: {4}", _
                                 vbTab, _
                                 entry.Description, entry.Type, entry.CommandCode, entry.IsFixed)
            builder.AppendLine()
        Next
        builder.AppendLine()
        ' Reading BlockList here also sets the shared list's context to ConfigType.None.
        For Each block As Block In Me.BlockList
            builder.Append(block.GetDetailReport)
        Next

        Return builder.ToString

    End Function


    ''' <summary>
    ''' Copies diagram settings, validation mode, slice time, release time and device type from
    ''' another record, and merges its user definitions and hardware symbols into the existing ones.
    ''' </summary>
    Friend Sub Merge(info As IDeviceInfo)


        DiagramInfo(ConfigType.FileConfig).IsCustomSize = info.DiagramInfo(ConfigType.FileConfig).IsCustomSize
        DiagramInfo(ConfigType.FileConfig).ShowPageBreaks = info.DiagramInfo(ConfigType.FileConfig).ShowPageBreaks
        DiagramInfo(ConfigType.FileConfig).PaletteSize = info.DiagramInfo(ConfigType.FileConfig).PaletteSize
        DiagramInfo(ConfigType.FileConfig).PaperSize = info.DiagramInfo(ConfigType.FileConfig).PaperSize
        ValidationMode = info.ValidationMode
        TimePerSlice = info.TimePerSlice
        ReleaseFileTime = info.ReleaseFileTime
        DeviceType = info.DeviceType
        UserDefinitions.Merge(info.UserDefinitions)
        HardwareSymbols.Merge(info.HardwareSymbols)
        ' The RAM and Flash diagrams take the source's File settings for custom size, page breaks
        ' and paper size; PaletteSize is copied only into the File diagram.
        DiagramInfo(ConfigType.RamConfig).IsCustomSize = info.DiagramInfo(ConfigType.FileConfig).IsCustomSize
        DiagramInfo(ConfigType.RamConfig).ShowPageBreaks = info.DiagramInfo(ConfigType.FileConfig).ShowPageBreaks
        DiagramInfo(ConfigType.RamConfig).PaperSize = info.DiagramInfo(ConfigType.FileConfig).PaperSize
        DiagramInfo(ConfigType.FlashConfig).IsCustomSize = info.DiagramInfo(ConfigType.FileConfig).IsCustomSize
        DiagramInfo(ConfigType.FlashConfig).ShowPageBreaks = info.DiagramInfo(ConfigType.FileConfig).ShowPageBreaks
        DiagramInfo(ConfigType.FlashConfig).PaperSize = info.DiagramInfo(ConfigType.FileConfig).PaperSize
    End Sub

    ''' <summary>
    ''' Disconnects and disposes the connection once, then clears it through the property; the flag
    ''' makes later calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Connection IsNot Nothing Then
                    Connection.Disconnect()
                    Connection.Dispose()
                    Connection = Nothing
                End If
            End If


        End If
        ' Set outside the disposing check, so the flag is raised whichever branch ran.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDeviceInfo.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub


#End Region

End Class

''' <summary>
''' Page layout settings for one configuration's diagram plus the comment blocks placed on it.
''' </summary>
Class DiagramContext
    Implements IDisposable

#Region " Declarations "

    Private _commentBlockList As CommentBlockCollection
    Private ReadOnly _device As IDevice
    Private disposedValue As Boolean
#End Region

#Region " Constructors "

    Public Sub New(device As IDevice)
        _device = device
    End Sub

    Private Sub New()
    End Sub

#End Region

#Region " Properties "

    Public Property PaletteSize As Size
    Public Property PaperSize As SizeF
    Public Property ShowPageBreaks As Boolean
    Public Property IsCustomSize As Boolean

    ''' <summary>
    ''' Created on first access with this context's device, so callers always receive a collection.
    ''' </summary>
    Public ReadOnly Property CommentBlockList As ICommentBlockCollection
        Get
            If _commentBlockList Is Nothing Then
                _commentBlockList = New CommentBlockCollection(_device)
            End If
            Return _commentBlockList
        End Get
    End Property
#End Region

#Region " Overrides "


    ''' <summary>
    ''' Releases only the reference to the comment list; the next access through CommentBlockList
    ''' would build a new empty one.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _commentBlockList IsNot Nothing Then
                    _commentBlockList = Nothing
                End If


            End If


        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class


''' <summary>
''' Engineering-unit record that adds the device table address and parsed structure size to the base
''' name, offset, scale factor and precision, and can be saved to an archive or parsed from device
''' bytes.
''' </summary>
Friend NotInheritable Class EngineerUnits
    Inherits Basler.BESTCOMSPro.Utilities.EngineerUnits
    Implements IArchiveSerialization
    Const CURRENT_ENG_UNITS_VERSION_NUM As Short = 1


    Friend Sub New()

    End Sub
    ''' <summary>
    ''' Besides the base copy, this also carries over the table address and structure size, which
    ''' are kept only in this class.
    ''' </summary>
    Friend Sub New(engUnits As EngineerUnits)
        MyBase.New(engUnits)
        With engUnits
            _address = .TableAddress
            _structureSize = .StructureSize
        End With
    End Sub

    Private _address As UInt32
    Private _structureSize As Int32
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.EngineerUnits")
    ''' <summary>
    ''' Saves a version, then name, offset, scale factor and precision; loading reads them back in
    ''' the same order and logs the loaded values at verbose level.
    ''' </summary>
    Friend Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize
        Using log.VerboseCall()
            If ar.IsStoring Then
                ar.Write(CURRENT_ENG_UNITS_VERSION_NUM)
                ar.Write(Name)
                ar.Write(Offset)
                ar.Write(ScaleFactor)
                ar.Write(Precision)
            Else
                Dim version As Int16
                ' The version is read to advance past it; the field layout read after it is the
                ' same for any version.
                ar.Read(version)
                ar.Read(Name)
                ar.Read(Offset)
                ar.Read(ScaleFactor)
                ar.Read(Precision)
                log.VerboseFormat("{0}.  Offset: {1}.  ScaleFactor: {2}.  Precision: {3}", _
                                  Name, Offset, ScaleFactor, Precision)
            End If
        End Using
    End Sub

    Friend ReadOnly Property StructureSize As Int32
        Get
            Return _structureSize
        End Get
    End Property

    Friend ReadOnly Property TableAddress As UInt32
        Get
            Return _address
        End Get
    End Property

    ''' <summary>
    ''' Reads one structure starting at currentPosition in deviceData: 5 bytes of name, then a
    ''' 4-byte scale factor, a 4-byte offset and the precision, recording currentAddress as the
    ''' table address.
    ''' </summary>
    Friend Sub Parse(deviceData As DeviceReadData, currentAddress As UInt32, Optional currentPosition As Int32 = 0)

        ' make sure we have enough data for the structure
        Dim count As Int32 = 0 ' total bytes read during this function's execution 
        ' Cleared up front so a failed or skipped parse does not leave an older size in place.
        _structureSize = 0

        Try
            Dim dataCount = deviceData.Count
            ' the eng unit structure consists of the name (1-5 bytes long), 
            ' scale factor (4 bytes, float), offset (4 bytes, integer), 
            ' and precision (1 byte, integer)
            ' The minimum space that this structure would occupy would be 10 bytes to store the smallest structure.
            ' Here we just ensure that there are enough bytes for the minimum for this structure
            If dataCount < currentPosition + 5 + 4 + 4 + 1 Then
                Exit Try
            End If
            _address = currentAddress
            ' Offsets in the reads below are relative to currentPosition, advanced by the running
            ' count of bytes consumed.
            deviceData.Read(Name, currentPosition, 5)
            count += 5
            deviceData.Read(ScaleFactor, currentPosition + count)
            count += 4
            deviceData.Read(Offset, currentPosition + count)
            count += 4
            deviceData.Read(Precision, currentPosition + count)

        Catch ex As Exception
            ' Any read failure is wrapped in an exception with a localized message, keeping the
            ' original as the inner exception.
            Throw New Exception(MLString.ml_string(47, "Error parsing Engineering Units"), ex)
        Finally
            ' Runs on every path: a full parse gives 13 + 1 = 14, an early exit gives 1, and on
            ' failure the size reflects the bytes counted before the failing read, set before the
            ' wrapped exception leaves the method.
            _structureSize = count + 1 '+1 accounts for byte for length at byte 0
        End Try

    End Sub

End Class


Friend NotInheritable Class ExecutionStrategy

End Class

#End Region
