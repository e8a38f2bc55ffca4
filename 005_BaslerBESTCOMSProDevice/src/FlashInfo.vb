#Region "Imports"

Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

#End Region 'Imports

''' <summary>
''' Stores Flash Information for the Tables of Tables
''' </summary>
Friend Class FlashInfo
    Implements IFlashInfo

#Region "Fields"

    ''' <summary>
    ''' Size of the fixed trailer at the very end of the flash-info block: bytes 4-5 hold the whole
    ''' block's length and bytes 6-9 hold the FLSH marker.
    ''' </summary>
    Private Const FLASH_INFO_HEADER_SIZE As Integer = 10
    Private Const VALID_FLASH_INFO_ID As String = "FLSH"
    ''' <summary>
    ''' Two-character tags that name each record; Parse compares them with the tag stored at the end
    ''' of every record.
    ''' </summary>
    Private Const FL_INFO_INITIALS As String = "IN"
    Private Const FL_INFO_SAVE_TIME As String = "ST"
    Private Const FL_INFO_COMP_NAME As String = "CN"
    Private Const FL_INFO_USER_NAME As String = "UN"
    Private Const FL_INFO_FILE_PATH As String = "FP"

    ''' <summary>
    ''' Supplies both the tables list that Load searches and the connection that Parse reads
    ''' through.
    ''' </summary>
    Private ReadOnly _device As IDevice
    Private _computerName As String = String.Empty
    Private _filePath As String = String.Empty
    ''' <summary>
    ''' Stays at the DateTime default until an ST record is parsed, so FlashSaveTime reports that
    ''' default before then.
    ''' </summary>
    Private _saveTime As DateTime
    Private _userInitials As String = String.Empty
    Private _userName As String = String.Empty
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.FlashInfo")

#End Region ' Fields

#Region "Constructor"

    Public Sub New(ByVal device As IDevice)
        _device = device
    End Sub

#End Region ' Constructor

#Region "Properties"

    Public ReadOnly Property ComputerName As String Implements IFlashInfo.ComputerName
        Get
            Return _computerName
        End Get
    End Property

    Public ReadOnly Property FilePath As String Implements IFlashInfo.FilePath
        Get
            Return _filePath
        End Get
    End Property

    ''' <summary>
    ''' Converts the stored time to local time and formats it on every read.
    ''' </summary>
    Public ReadOnly Property FlashSaveTime As String Implements IFlashInfo.FlashSaveTime
        Get
            Return _saveTime.ToLocalTime().ToString
        End Get
    End Property

    Public ReadOnly Property UserInitials As String Implements IFlashInfo.UserInitials
        Get
            Return _userInitials
        End Get
    End Property

    Public ReadOnly Property Username As String Implements IFlashInfo.Username
        Get
            Return _userName
        End Get
    End Property

#End Region ' Properties

#Region "Methods"

    ''' <summary>
    ''' Parses only when the DWG AREA FL entry exists and is marked valid. Otherwise the fields keep
    ''' their previous values, which are empty strings at first.
    ''' </summary>
    Public Sub Load()

        Using (log.VerboseCall())

            ' For ToT device, the flashInfo is at the end of DWG AREAS
            Dim entry As ITableEntry = _device.TablesList.GetEntry("DWG AREA FL")
            If (entry IsNot Nothing AndAlso entry.Valid) Then
                Parse(entry)

            End If
        End Using ' Log Method

    End Sub

    ''' <summary>
    ''' Calls the correct read method based on the table version
    ''' </summary>
    ''' <param name="entry"></param>
    ''' <remarks></remarks>
    Private Sub Parse(ByVal entry As ITableEntry)
        ' Reads the 10-byte trailer that ends at the entry's end address. A short read raises
        ' UploadTableOfTablesException.
        Dim portion As DeviceReadData = _device.Connection.ReadDevice(entry.EndAddress - FLASH_INFO_HEADER_SIZE, FLASH_INFO_HEADER_SIZE)
        If (portion.Count <> FLASH_INFO_HEADER_SIZE) Then
            Throw New UploadTableOfTablesException()
        End If
        Dim flashInfoId As String = String.Empty

        flashInfoId = portion.ReadString(6, 4)

        ' Any value other than the FLSH marker means no flash info is present, and nothing
        ' changes.
        If (flashInfoId = VALID_FLASH_INFO_ID) Then
            Dim flSize As Short
            portion.Read(flSize, 4)
            If (flSize > 0) Then

                ' flSize counts the whole block including the trailer, so the block is read as the
                ' flSize bytes that end at the end address.
                portion = _device.Connection.ReadDevice(entry.EndAddress - CLng(flSize), CInt(flSize))
                If (portion.Count <> CInt(flSize)) Then
                    Throw New UploadTableOfTablesException()
                End If
                ' Records are stored back to front: each ends with a 2-byte tag, which is preceded
                ' by a 2-byte length, which is preceded by the value. Example: flSize 30 gives
                ' position 19, with the tag at 18-19 and the length at 16-17. A length of 3 puts
                ' the value at 13-15, and the next position is 12.
                Dim position As Integer = flSize - FLASH_INFO_HEADER_SIZE - 1
                ' Continues while position is above 4. It also stops early at the first unknown
                ' tag.
                Do While (position - 4 > 0)
                    Dim infoName As String = portion.ReadString(position - 1, 2)
                    Dim subLen As UInt16 = portion.ReadUInt16(position - 3)
                    If (infoName = FL_INFO_INITIALS) Then
                        _userInitials = portion.ReadString(position - 3 - subLen, subLen).Trim()
                    ElseIf (infoName = FL_INFO_COMP_NAME) Then
                        _computerName = portion.ReadString(position - 3 - subLen, subLen).Trim()
                    ElseIf (infoName = FL_INFO_FILE_PATH) Then
                        _filePath = portion.ReadString(position - 3 - subLen, subLen).Trim()
                    ElseIf (infoName = FL_INFO_SAVE_TIME) Then
                        Dim time As Integer
                        ' The save time is a 4-byte integer read at the value offset whatever
                        ' subLen says. DateTimeUtils.ToCSharpTime then converts it.
                        portion.Read(time, position - 3 - subLen)
                        _saveTime = DateTimeUtils.ToCSharpTime(CLng(time))
                    ElseIf (infoName = FL_INFO_USER_NAME) Then
                        _userName = portion.ReadString(position - 3 - subLen, subLen).Trim()
                    Else
                        Exit Do
                    End If
                    ' Steps past the tag, the length and the value to the last byte of the
                    ' preceding record.
                    position -= 4 + subLen
                Loop
            End If
        End If

    End Sub

#End Region 'Methods

End Class
