Imports System.IO
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

''' <summary>
''' The managed model of a device: its tables, blocks and settings are held in DeviceInfo, filled
''' from the device by the load tables task or from a settings file by ConfigFile.
''' </summary>
Public MustInherit Class BaseBaslerDevice
    Implements IDevice

    ''' <summary>
    ''' Created once in the constructor. Every state-bearing member of the device delegates to it.
    ''' </summary>
    Private ReadOnly _deviceInfo As DeviceInfo

    Protected Sub New()
        ' DeviceInfo is given this device, so its tables and blocks can refer back to it.
        _deviceInfo = New DeviceInfo(Me)
    End Sub

    Friend ReadOnly Property DeviceInfo As DeviceInfo
        Get
            Return _deviceInfo
        End Get
    End Property

    ''' <summary>
    ''' Set by LoadConfigFile after a successful read and by SaveConfigFile before writing.
    ''' </summary>
    Public Property Filename As String Implements IDevice.Filename

    Public Property ConfigName(config As ConfigType) As String Implements IDevice.ConfigName
        Get
            Return DeviceInfo.ConfigName(config)
        End Get
        Set(value As String)
            DeviceInfo.ConfigName(config) = value
        End Set
    End Property

    Public Property Connection As IConnection Implements IDevice.Connection
        Get
            Return DeviceInfo.Connection
        End Get
        Set(value As IConnection)
            DeviceInfo.Connection = value
        End Set
    End Property

    Public Overridable ReadOnly Property IsLegacyDevice As Boolean Implements IDevice.IsLegacyDevice
        Get
            ' The base rule comes from the product info; derived devices may override it.
            Return DeviceInfo.ProductInfo.IsLegacyDevice()
        End Get
    End Property

    Public ReadOnly Property UserDefinitions As IUserDefinitionCollection Implements IDevice.UserDefinitions
        Get
            Return DeviceInfo.UserDefinitions
        End Get
    End Property

    Public ReadOnly Property ProductInfo As ProductInfo Implements IDevice.ProductInfo
        Get
            Return DeviceInfo.ProductInfo
        End Get
    End Property

    Public ReadOnly Property BlockList As IBlockCollection Implements IDevice.BlockList
        Get
            Return DeviceInfo.BlockList
        End Get
    End Property

    Public ReadOnly Property CommentBlockList(config As ConfigType) As ICommentBlockCollection Implements IDevice.CommentBlockList
        Get
            ' Comment blocks are kept per configuration, in that configuration's diagram info.
            Return DeviceInfo.DiagramInfo(config).CommentBlockList
        End Get
    End Property

    Public ReadOnly Property TablesList As ITableofTablesCollection Implements IDevice.TablesList
        Get
            Return DeviceInfo.TableOfTables
        End Get
    End Property

    Public Function GetBlock(blockName As String) As IBlock Implements IDevice.GetBlock
        Return DeviceInfo.BlockList.GetBlock(blockName)
    End Function

    Public Function GetBlock(blockNumber As Integer) As IBlock Implements IDevice.GetBlock
        Return DeviceInfo.BlockList.GetBlock(blockNumber)
    End Function

    Public Function GetPort(blockNumber As Integer, portNumber As Integer, portType As PortType) As IBlockIO Implements IDevice.GetPort
        Return DeviceInfo.BlockList.GetPort(blockNumber, portNumber, portType)
    End Function

    Public Function GetDetailReport() As String Implements IDevice.GetDetailReport
        Return DeviceInfo.GetDetailReport()
    End Function

    Public Function GetLoadTablesTask(owner As ContainerControl) As ILoadTablesTask Implements IDevice.GetLoadTablesTask
        ' Each call returns a new task bound to owner; nothing is loaded until the task runs.
        Return New LoadTablesTask(Me, owner)
    End Function

    ''' <summary>
    ''' Lists, per configuration, the inputs assigned to an output that the device does not have.
    ''' </summary>
    Public Function GetValidationReport() As String Implements IDevice.GetValidationReport
        ' Returns an empty string when every port assignment points to an existing output.
        Dim report As New Text.StringBuilder
        For Each block As IBlock In DeviceInfo.BlockList
            For Each input As IBlockInput In block.BlockInputs
                ' Each input is checked in all three configurations, because its assignment can
                ' differ between them.
                For Each config As ConfigType In {ConfigType.File, ConfigType.RAM, ConfigType.Flash}
                    Dim source As IAssignment = input(config)
                    ' Only port assignments have a block number above 0, since constants and
                    ' unassigned inputs keep -1. The check fails when GetPort finds no output with
                    ' that block and port number.
                    If source.BlockNumber > 0 AndAlso GetPort(source.BlockNumber, source.PortNumber, PortType.Output) Is Nothing Then
                        ' The configuration's numeric value indexes the name array, so File, RAM
                        ' and Flash must be 0, 1 and 2. Example line: "RAM: X is assigned to
                        ' output 3 of block 12, which does not exist."
                        report.AppendFormat("{0}: {1} is assigned to output {2} of block {3}, which does not exist.", {"File", "RAM", "Flash"}(config), input.PortName, source.PortNumber, source.BlockNumber)
                        report.AppendLine()
                    End If
                Next
            Next
        Next
        Return report.ToString()
    End Function

    ''' <summary>
    ''' Reads a .bpf or .ccf settings file into the device's File configuration.
    ''' </summary>
    Public Sub LoadConfigFile(fileNameAndPath As String) Implements IDevice.LoadConfigFile
        Using cfile As New ConfigFile(Me)
            ' Opened read-only, with FileShare.Read, so other readers of the file are not blocked.
            Using fs As FileStream = File.Open(fileNameAndPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                cfile.Serialize(New Archive(fs, ArchiveOp.load))
            End Using
        End Using
        ' Reached only when Serialize returns without throwing, so a failed load keeps the
        ' previous file name.
        Filename = fileNameAndPath
    End Sub

    ''' <summary>
    ''' Writes the File configuration; a .ccf file is written in the legacy format.
    ''' </summary>
    Public Sub SaveConfigFile(fileNameAndPath As String) Implements IDevice.SaveConfigFile
        ' A null or empty argument keeps the current Filename, so the device saves again to the
        ' file it came from.
        If Not String.IsNullOrEmpty(fileNameAndPath) Then Filename = fileNameAndPath
        ' Compared ignoring case, so "SETTINGS.CCF" is also written in the legacy format.
        Dim legacy As Boolean = String.Equals(Path.GetExtension(Filename), ".ccf", StringComparison.OrdinalIgnoreCase)
        Using cfile As New ConfigFile(Me, legacy)
            ' File.Create replaces any existing file with the same name.
            Using fs As FileStream = File.Create(Filename)
                cfile.Serialize(New Archive(fs, ArchiveOp.store))
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' All held resources live in DeviceInfo, so disposing it releases the device.
        DeviceInfo.Dispose()
    End Sub

End Class
