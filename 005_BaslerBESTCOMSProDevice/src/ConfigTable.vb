' Builds the list of communication configuration entries for a device. UploadFromDevice looks up
' the "CONFIG" table, and Parse cuts its bytes into 76-byte records, each decoded by its own
' ConfigEntry into command code, structure type, fixed flag and a 70-character description. When
' the device has no CONFIG table, default entries for Modbus addresses and time are appended
' instead. ConfigEntry can also be built empty and filled through its properties, as the fallback
' path does.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Handles the loading and storing of the Communications Configuration Table
''' </summary>
Friend NotInheritable Class ConfigTable
    Implements IEnumerable(Of ConfigEntry)

    ''' <summary>
    ''' The numeric values match the Int16 that ConfigEntry reads at bytes 2-3 of each record.
    ''' </summary>
    Public Enum ConfigStructureType As Short
        CnfgAddress = 0
        CnfgTime
        CnfgComm
        CnfgEthernet
    End Enum

    Private Const CONFIG_DESC_SIZE As Integer = 70
    ''' <summary>
    ''' The record size equals the 2-byte code, 2-byte type and 2-byte fixed flag plus the 70-byte
    ''' description.
    ''' </summary>
    Private Const CONFIG_TABLE_RECORD_SIZE As Integer = 76

    ' Localizable Strings
    Private ReadOnly IDS_INVALID_COMM_CONFIG_TABLE As String = MLString.ml_string(42, "WARNING!!") & Environment.NewLine &
                                                                Environment.NewLine & MLString.ml_string(43, "Invalid size of the Communication Configuration Table. Communication Settings cannot be changed.")

    Private ReadOnly _list As New List(Of ConfigEntry)
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ConfigTable")
    ''' <summary>
    ''' Load the contents of this table
    ''' </summary>
    ''' <param name="device">Instance to our device</param>
    Friend Sub UploadFromDevice(device As IDeviceInfo)
        ' Without a connection, the list is left unchanged.
        If device.Connection IsNot Nothing Then
            Dim theEntry As ITableEntry = device.TableOfTables.GetEntry("CONFIG")
            If theEntry IsNot Nothing Then
                Parse(device.Connection.ReadDevice(theEntry.StartAddress, theEntry.ByteCount))
            Else
                ' The fallback adds the Modbus address entry only when the connection is not a
                ' bridge connection; the time entry is always added. It appends without clearing,
                ' so repeated calls accumulate entries.
                If Not device.Connection.IsBridgeConnect Then
                    _list.Add(New ConfigEntry() With {.CommandCode = 0, .Description = MLString.ml_string(44, "Controller Modbus Addresses"), .IsFixed = False, .Type = ConfigStructureType.CnfgAddress})
                End If

                _list.Add(New ConfigEntry() With {.CommandCode = 1, .Description = MLString.ml_string(45, "Controller Time"), .IsFixed = False, .Type = ConfigStructureType.CnfgTime})
            End If
        End If
    End Sub

    Private Function Parse(deviceData As DeviceReadData) As Boolean
        Using log.VerboseCall()
            If deviceData Is Nothing Then
                Return False
            End If

            Dim deviceDataSize As Integer = deviceData.Count
            ' For example, 152 bytes give 2 records, at offsets 0 and 76.
            Dim numberOfRecordsToRead As Integer = deviceDataSize \ CONFIG_TABLE_RECORD_SIZE

            Try
                ' A bad size returns False without clearing, so any entries from an earlier upload
                ' remain.
                If deviceDataSize = 0 OrElse deviceDataSize Mod CONFIG_TABLE_RECORD_SIZE <> 0 Then
                    CustomMessageBoxController.ShowMessage(
                        IDS_INVALID_COMM_CONFIG_TABLE, "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
                    Return False
                Else
                    ' The list is cleared only once the size has proved valid.
                    _list.Clear()
                    For i = 0 To numberOfRecordsToRead - 1
                        ' Subset gives each ConfigEntry its own 76-byte slice, so its offsets
                        ' start at 0.
                        _list.Add(New ConfigEntry(deviceData.Subset((i * CONFIG_TABLE_RECORD_SIZE), CONFIG_TABLE_RECORD_SIZE)))
                    Next
                End If
            Catch ex As Exception
                ' Exceptions are logged and True is still returned, with whatever entries were
                ' added before the failure.
                log.Error(ex)
            End Try

            Return True
        End Using
    End Function


    Public Function GetEnumerator() As IEnumerator(Of ConfigEntry) Implements IEnumerable(Of ConfigEntry).GetEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function

End Class


''' <summary>
''' The Communication Configuration Table Object representation.
''' </summary>
Friend NotInheritable Class ConfigEntry

    ''' <summary>
    ''' These repeat ConfigTable's sizes so that ConfigEntry can check a record's length on its own.
    ''' </summary>
    Private Const CONFIG_DESC_SIZE As Integer = 70
    Private Const CONFIG_TABLE_RECORD_SIZE As Integer = 76

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ConfigEntry")

    ' Properties
    Public Property [Description]() As String
        Get
            Return Me._Description
        End Get
        Set(value As String)
            Me._Description = value
        End Set
    End Property
    Private _Description As String

    Public Property [Type]() As ConfigTable.ConfigStructureType
        Get
            Return Me._Type
        End Get
        Set(value As ConfigTable.ConfigStructureType)
            Me._Type = value
        End Set
    End Property
    Private _Type As ConfigTable.ConfigStructureType

    Public Property CommandCode() As Int32
        Get
            Return Me._CommandCode
        End Get
        Set(value As Int32)
            Me._CommandCode = value
        End Set
    End Property
    Private _CommandCode As Int32

    Public Property IsFixed() As Boolean
        Get
            Return Me._IsFixed
        End Get
        Set(value As Boolean)
            Me._IsFixed = value
        End Set
    End Property
    Private _IsFixed As Boolean

    ' Methods
    Friend Sub New()
        [Description] = String.Empty
        CommandCode = 0
        IsFixed = False
    End Sub

    ''' <summary>
    ''' Defaults are set first, so a buffer too short to parse leaves them in place.
    ''' </summary>
    Friend Sub New(deviceData As DeviceReadData)
        [Description] = String.Empty
        CommandCode = 0
        IsFixed = False
        Parse(deviceData)
    End Sub

    Private Sub Parse(deviceData As DeviceReadData)
        ' Shorter buffers are ignored without any error.
        If deviceData.Count >= CONFIG_TABLE_RECORD_SIZE Then
            CommandCode = deviceData.ReadInt16(0)
            ' The cast does no range check; an unknown code becomes an unnamed ConfigStructureType
            ' value.
            Type = CType(deviceData.ReadInt16(2), ConfigTable.ConfigStructureType)
            ' Any nonzero Int16 becomes True.
            IsFixed = Convert.ToBoolean(deviceData.ReadInt16(4))
            ' The description fills bytes 6-75.
            deviceData.Read([Description], 6, CONFIG_DESC_SIZE)
            log.VerboseFormat("{0} - code: {1},  type: {2}.", [Description], CommandCode, Type)
        End If
    End Sub

End Class
