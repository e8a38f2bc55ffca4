#Region "Imports"

Imports Basler.BESTCOMSPro
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

#End Region 'Imports

''' <summary>
''' Holds the product information read from a device's PRODUCT INFO table or from an archive.
''' Password and controller identity are delegated to an inner PasswordTable. The controller type
''' decides the device family, and the family decides which stored version numbers and dates are
''' reported as the application version and which as the boot version.
''' </summary>
Public Class ProductInfo
    Implements IArchiveSerialization
    Implements IProductInfo

#Region "Fields"

    'Device related constants
    Private Const ECM2_DEVICE As String = "ECM2"
    ''' <summary>
    ''' Controller type names compared with the trimmed 4-character type field in SetControllerType
    ''' and IsLegacyDevice.
    ''' </summary>
    Private Const SFC_DEVICE As String = "SFC"
    Private Const CTS_DEVICE As String = "CTS"
    Private Const ECM_DEVICE As String = "ECM"
    Private Const FCIM_DEVICE As String = "FCIM"
    Private Const BCM_DEVICE As String = "BCM"
    Private Const LEGACY_DEVICE As String = "Legacy"

    ''' <summary>
    ''' Set only by UploadFromDevice. LastFlashSaveInfo and ReleaseFileTime both need it.
    ''' </summary>
    Private _device As IDevice
    Private _controllerType As String = String.Empty
    Private _comHWVersion As Byte
    Private _comVersion As Byte
    Private _comRevision As Byte
    Private _comVersionDate As DateTime
    Private _swVersion As Byte
    Private _swRevision As Byte
    Private _swVersionDate As DateTime
    Private _ioNameSize As Byte
    Private _resolveVersion As Byte
    Private _controllerHelpID As Byte
    Private _bridgeAddress As UInteger
    Private _timeFraction As Short
    Private _ctlHWVersion As Byte
    Private _ctlVersion As Byte
    Private _ctlRevision As Byte
    Private _svnVersion As String
    ''' <summary>
    ''' Default kept when the device data is shorter than 40 bytes or the archive version is below
    ''' 15.
    ''' </summary>
    Private _tint As Single = 1.024F
    Private _userAreaSize As Integer
    Private _userAreaUsedBytes As Integer
    ''' <summary>
    ''' Created lazily by LastFlashSaveInfo and then kept for the life of this instance.
    ''' </summary>
    Private _flashInfo As IFlashInfo
    ''' <summary>
    ''' Backs Security. The controller ID, exciter name, serial number and passwords all go through
    ''' it.
    ''' </summary>
    Private ReadOnly _passwordTable As PasswordTable
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.ProductInfo")

    ''' <summary>
    ''' Byte offsets and lengths inside the PRODUCT INFO table. Each date takes 4 bytes: month, day,
    ''' century and year. Byte 19 is not read. Fields from offset 20 on are optional and are read
    ''' only when the table is long enough.
    ''' </summary>
    Private Const CONTROLLER_TYPE_OFFSET As Integer = 0
    Private Const CONTROLLER_TYPE_LENGTH As Integer = 4
    Private Const COM_VERSION_OFFSET As Integer = 4
    Private Const COM_VERSION_LENGTH As Integer = 1
    Private Const COM_REVISION_OFFSET As Integer = 5
    Private Const COM_REVISION_LENGTH As Integer = 1
    Private Const COM_VERSION_DATE_OFFSET As Integer = 6
    Private Const COM_VERSION_DATE_LENGTH As Integer = 4
    Private Const SW_VERSION_OFFSET As Integer = 10
    Private Const SW_VERSION_LENGTH As Integer = 1
    Private Const SW_REVISION_OFFSET As Integer = 11
    Private Const SW_REVISION_LENGTH As Integer = 1
    Private Const SW_VERSION_DATE_OFFSET As Integer = 12
    Private Const SW_VERSION_DATE_LENGTH As Integer = 4
    Private Const IO_NAME_SIZE_OFFSET As Integer = 16
    Private Const IO_NAME_SIZE_LENGTH As Integer = 1
    Private Const RESOLVE_VERSION_OFFSET As Integer = 17
    Private Const RESOLVE_VERSION_LENGTH As Integer = 1
    Private Const CONTROLLER_HELP_ID_OFFSET As Integer = 18
    Private Const CONTROLLER_HELP_UD_LENGTH As Integer = 1
    Private Const BRIDGE_TABLE_ADDRESS_OFFSET As Integer = 20
    Private Const BRIDGE_TABLE_ADDRESS_LENGTH As Integer = 4
    Private Const TIME_FRACTION_OFFSET As Integer = 24
    Private Const TIME_FRACTION_LENGTH As Integer = 2
    Private Const COMM_HW_VERSION_OFFSET As Integer = 26
    Private Const COMM_HW_VERSION_LENGTH As Integer = 1
    Private Const CONTROL_HW_VERSION_OFFSET As Integer = 27
    Private Const CONTROL_HW_VERSION_LENGTH As Integer = 1
    Private Const SVN_VERSION_OFFSET As Integer = 28
    Private Const SVN_VERSION_LENGTH As Integer = 8
    Private Const TINT_OFFSET As Integer = 36
    Private Const TINT_LENGTH As Integer = 4

#End Region 'Fields

#Region "Constructor"

    ''' <summary>
    ''' Only the password table is created here. Version fields, the device and the flash info stay
    ''' at their defaults until UploadFromDevice or Serialize fills them.
    ''' </summary>
    Public Sub New()
        _passwordTable = New PasswordTable()
    End Sub

#End Region 'Constructor

#Region "Properties"

    ''' <summary>
    ''' Decides which fields Serialize writes or reads, so the caller must set it before calling
    ''' Serialize.
    ''' </summary>
    Friend Property ArchiveVersion As Integer

    ''' <summary>
    ''' Family name set together with DeviceType in SetControllerType. A CTS controller leaves it
    ''' unchanged.
    ''' </summary>
    Private Property BaseDeviceType As String

    Private ReadOnly Property BridgeTableAddress As UInteger
        Get
            Return _bridgeAddress
        End Get
    End Property

    Private ReadOnly Property CommBoardHardwareVersion As Byte
        Get
            Return _comHWVersion
        End Get
    End Property

    Public ReadOnly Property CommBoardVersion As Byte
        Get
            Return _comVersion
        End Get
    End Property

    Private ReadOnly Property CommBoardRevision As Byte
        Get
            Return _comRevision
        End Get
    End Property

    Private ReadOnly Property CommBoardDate As Date
        Get
            Return _comVersionDate
        End Get
    End Property

    Private ReadOnly Property ControlBoardHardwareVersion As Byte
        Get
            Return _ctlHWVersion
        End Get
    End Property

    Private ReadOnly Property ControlBoardVersion As Byte
        Get
            Return _ctlVersion
        End Get
    End Property

    Private ReadOnly Property ControlBoardRevision As Byte
        Get
            Return _ctlRevision
        End Get
    End Property

    Private ReadOnly Property ControllerHelpID As Byte
        Get
            Return _controllerHelpID
        End Get
    End Property

    ''' <summary>
    ''' Comes from the password table, not from the product info data.
    ''' </summary>
    Friend ReadOnly Property ControllerID As UInteger
        Get
            Return Security.ControllerID
        End Get
    End Property

    ''' <summary>
    ''' Trimmed, so a padded "SFC " compares equal to SFC.
    ''' </summary>
    Public ReadOnly Property ControllerType() As String
        Get
            Return _controllerType.Trim()
        End Get
    End Property

    ''' <summary>
    ''' Derived from the controller type by SetControllerType, during both Parse and archive reads.
    ''' </summary>
    Public Property DeviceType As DeviceTypes

    Private ReadOnly Property ResolveVersion As Byte
        Get
            Return _resolveVersion
        End Get
    End Property

    Private ReadOnly Property svnVersion As String
        Get
            Return _svnVersion
        End Get
    End Property

    Private ReadOnly Property swVersion As Byte
        Get
            Return _swVersion
        End Get
    End Property

    Private ReadOnly Property swRevision As Byte
        Get
            Return _swRevision
        End Get
    End Property

    Private ReadOnly Property swDate As Date
        Get
            Return _swVersionDate
        End Get
    End Property

    Private ReadOnly Property TimeFraction As Short
        Get
            Return _timeFraction
        End Get
    End Property

    Friend ReadOnly Property tintRate As Single
        Get
            Return _tint
        End Get
    End Property

    Public Property ExciterName() As String
        Get
            Return Security.ExciterName
        End Get
        Set(value As String)
            Security.ExciterName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing until UploadFromDevice has stored a device with a connection; after that the
    ''' same FlashInfo is returned. It is created but not loaded here, so its fields stay empty
    ''' until its Load runs.
    ''' </summary>
    Public ReadOnly Property LastFlashSaveInfo As IFlashInfo
        Get
            If (_flashInfo Is Nothing AndAlso _device IsNot Nothing AndAlso _device.Connection IsNot Nothing) Then
                _flashInfo = New FlashInfo(_device)
            End If
            Return _flashInfo
        End Get
    End Property

    ''' <summary>
    ''' Requires _device to be a BaseBaslerDevice. Before UploadFromDevice, _device is Nothing and
    ''' the call fails.
    ''' </summary>
    Public ReadOnly Property ReleaseFileTime As Date
        Get
            Return CType(_device, BaseBaslerDevice).DeviceInfo.ReleaseFileTime
        End Get
    End Property

    Public ReadOnly Property Security() As ISecurity
        Get
            Return _passwordTable
        End Get
    End Property

    Friend ReadOnly Property IONameSize As Byte
        Get
            Return _ioNameSize
        End Get
    End Property

    ''' <summary>
    ''' Derived from the controller ID on every read. Legacy devices get an empty serial number.
    ''' </summary>
    Public ReadOnly Property SerialNumber() As String
        Get
            Return ParseSN(Security.ControllerID)
        End Get
    End Property

    Public ReadOnly Property UserAreaSize() As Integer
        Get
            Return _userAreaSize
        End Get
    End Property

    Public ReadOnly Property UserAreaUsedBytes() As Integer
        Get
            Return _userAreaUsedBytes
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Legacy devices report the software version and revision unpadded, so 3 and 7 give "3.7".
    ''' Other devices report comm board hardware, version and revision padded to two digits, so 1, 2
    ''' and 3 give "01.02.03". When asked, the svn version is appended after a dot.
    ''' </summary>
    Public Function FormattedAppVersion(Optional ByVal includeSvnVersion As Boolean = False) As String Implements IProductInfo.FormattedAppVersion
        Dim result As String

        If (IsLegacyDevice()) Then
            result = String.Format("{0}.{1}", swVersion, swRevision)
        Else
            If includeSvnVersion Then
                result = String.Format("{0:D2}.{1:D2}.{2:D2}.{3}", CommBoardHardwareVersion, CommBoardVersion, CommBoardRevision, svnVersion)
            Else
                result = String.Format("{0:D2}.{1:D2}.{2:D2}", CommBoardHardwareVersion, CommBoardVersion, CommBoardRevision)
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Mirrors FormattedAppVersion with the roles swapped. Legacy devices use the comm board
    ''' version here. Other devices use the control board hardware version with the software version
    ''' and revision.
    ''' </summary>
    Public Function FormattedBootVersion(Optional ByVal includeSvnVersion As Boolean = False) As String Implements IProductInfo.FormattedBootVersion
        Dim result As String

        If (IsLegacyDevice()) Then
            result = String.Format("{0}.{1}", CommBoardVersion, CommBoardRevision)
        Else
            If includeSvnVersion Then
                result = String.Format("{0:D2}.{1:D2}.{2:D2}.{3}", ControlBoardHardwareVersion, swVersion, swRevision, svnVersion)
            Else
                result = String.Format("{0:D2}.{1:D2}.{2:D2}", ControlBoardHardwareVersion, swVersion, swRevision)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Legacy devices return the software date and others the comm board date. GetBootVersionDate
    ''' returns the opposite one.
    ''' </summary>
    Public Function GetAppVersionDate() As Date Implements IProductInfo.GetAppVersionDate
        Dim result As Date

        If (IsLegacyDevice()) Then
            result = swDate
        Else
            result = CommBoardDate
        End If
        Return result
    End Function

    Public Function GetBootVersionDate() As Date Implements IProductInfo.GetBootVersionDate
        Dim result As Date

        If (IsLegacyDevice()) Then
            result = CommBoardDate
        Else
            result = swDate
        End If
        Return result
    End Function

    Public Function GetPassword(ByVal level As SecurityLevel) As String Implements IProductInfo.GetPassword
        Return Security.GetPassword(level)
    End Function

    ''' <summary>
    ''' Only ECM, FCIM and BCM count as legacy. An empty or unknown type does not.
    ''' </summary>
    Public Function IsLegacyDevice() As Boolean Implements IProductInfo.IsLegacyDevice
        Dim isLegacy As Boolean = False
        Select Case ControllerType.Trim()
            Case ECM_DEVICE,
                FCIM_DEVICE,
                BCM_DEVICE
                isLegacy = True
        End Select
        Return isLegacy
    End Function

    Public Function SetPassword(ByVal level As SecurityLevel, ByVal password As String) As Boolean Implements IProductInfo.SetPassword
        Return Security.SetPassword(level, password)
    End Function

    ''' <summary>
    ''' Takes the controller ID and converts it to a serial number
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>The serial number</returns>
    ''' <remarks></remarks>
    Private Function ParseSN(ByVal id As UInteger) As String
        Dim sn As String = String.Empty

        If Not IsLegacyDevice() Then
            Dim siteID As UInteger
            Dim serialNum As UInteger

            ' The top 5 bits of the ID select a site letter and the low 27 bits form the number.
            ' Example: ID 134217828 (2^27 + 100) gives site 1 and number 100, so "B00000100".
            siteID = id >> 27
            serialNum = id And &H7FFFFFF

            Dim siteName As String = String.Empty
            ' Site values 26 to 31 get no letter, and the result is the digits alone.
            If siteID < &H1A Then
                siteName = Convert.ToChar(Asc("A") + siteID).ToString()
            End If
            ' D8 pads to at least eight digits, so numbers above 99,999,999 print with nine.
            sn = String.Format("{0}{1}", siteName, serialNum.ToString("D8"))
        End If
        Return sn
    End Function

    ''' <summary>
    ''' Stores the trimmed type and chooses DeviceType and BaseDeviceType. ECM2 and SFC both map to
    ''' the ECM2 base; CTS sets only DeviceType; ECM, FCIM and BCM map to Legacy.
    ''' </summary>
    Private Sub SetControllerType(ByVal controllerType As String)
        Me._controllerType = controllerType.Trim

        'PHP Tests indicate that fSFC/ECM2 models are checking real controller type, not PC side emulated device type.
        If (controllerType = ECM2_DEVICE) Then
            Me.DeviceType = DeviceTypes.ECM2
            Me.BaseDeviceType = ECM2_DEVICE
        ElseIf (controllerType.Trim() = SFC_DEVICE) Then
            Me.DeviceType = DeviceTypes.SFC
            Me.BaseDeviceType = ECM2_DEVICE
        ElseIf (controllerType.Trim() = CTS_DEVICE) Then
            Me.DeviceType = DeviceTypes.CTS
        ElseIf (Me._controllerType = ECM_DEVICE OrElse
        Me._controllerType = FCIM_DEVICE OrElse
        Me._controllerType = BCM_DEVICE) Then
            Me.DeviceType = DeviceTypes.Legacy
            Me.BaseDeviceType = LEGACY_DEVICE
        Else
            'Default to ECM2 version. Probably won't ever see this scenario, but just in case.
            Me.DeviceType = DeviceTypes.ECM2
            Me.BaseDeviceType = ECM2_DEVICE
        End If
    End Sub

#Region "IPersistence"

#Region "IArchiveSerialization"

    ''' <summary>
    ''' Writes and reads the same fields in the same order, and both sides must stay matched.
    ''' ArchiveVersion gates the later fields: the help ID from 2, the bridge address from 4, the
    ''' time fraction from 7, the board hardware and control versions from 14, and tint from 15. The
    ''' svn version is not archived.
    ''' </summary>
    Public Sub Serialize(ByVal ar As Archive) Implements IArchiveSerialization.Serialize
        If (ar.IsStoring) Then
            ' Padded to four characters so the type field has a fixed width.
            ar.Write(Me.ControllerType.PadRight(4))
            ar.Write(Me.CommBoardVersion)
            ar.Write(Me.CommBoardRevision)
            ' Archive versions up to 13 store dates as unsigned Unix time; later versions store
            ' the DateTime itself.
            If Me.ArchiveVersion > 13 Then
                ar.Write(Me.CommBoardDate)
            Else
                ar.Write(Convert.ToUInt32(DateTimeUtils.ToUnixtime(Me.CommBoardDate)))
            End If
            ar.Write(Me.swVersion)
            ar.Write(Me.swRevision)
            If Me.ArchiveVersion > 13 Then
                ar.Write(swDate)
            Else
                ar.Write(Convert.ToUInt32(DateTimeUtils.ToUnixtime(swDate)))
            End If
            ar.Write(Me.IONameSize)
            ar.Write(Me.ResolveVersion)
            ar.Write(Me.ControllerHelpID)
            ar.Write(Me.BridgeTableAddress)
            ar.Write(Me.TimeFraction)
            If Me.ArchiveVersion >= 14 Then
                ar.Write(Me.CommBoardHardwareVersion)
                ar.Write(Me.ControlBoardHardwareVersion)
                ar.Write(Me.ControlBoardVersion)
                ar.Write(Me.ControlBoardRevision)
            End If
            If Me.ArchiveVersion >= 15 Then
                ' Stored as a Single.
                ar.Write(Me._tint)
            End If
        Else
            ar.Read(Me._controllerType)
            ' Re-derives DeviceType from the stored type, so the instance behaves like one read
            ' from a device.
            SetControllerType(Me._controllerType)

            ar.Read(Me._comVersion)
            ar.Read(Me._comRevision)
            ar.Read(Me._comVersionDate)

            ' A date before 1970 is replaced by 1 January 1970 passed through ToUniversalTime.
            If (Me._comVersionDate < CDate("1/1/1970")) Then
                Me._comVersionDate = New DateTime(1970, 1, 1, 0, 0, 0, 0).ToUniversalTime()
            End If

            ar.Read(Me._swVersion)
            ar.Read(Me._swRevision)
            ar.Read(Me._swVersionDate)

            If (Me._swVersionDate < CDate("1/1/1970")) Then
                Me._swVersionDate = New DateTime(1970, 1, 1, 0, 0, 0, 0).ToUniversalTime()
            End If

            ar.Read(Me._ioNameSize)
            ar.Read(Me._resolveVersion)
            If Me.ArchiveVersion > 1 Then
                ar.Read(Me._controllerHelpID)
            Else
                ' Version 1 archives carry no help ID, so it becomes zero.
                Me._controllerHelpID = 0
            End If
            If Me.ArchiveVersion > 3 Then
                ar.Read(Me._bridgeAddress)
            Else
                ' Archives older than version 4 have no bridge address, so 45056 is used.
                Me._bridgeAddress = 45056UI ' &HB000UI
            End If
            If Me.ArchiveVersion >= 7 Then
                ar.Read(Me._timeFraction)
            Else
                ' Archives before version 7 have no time fraction and use 1.
                Me._timeFraction = 1
            End If
            ' Below version 14, these four fields keep whatever values the instance already had.
            If Me.ArchiveVersion >= 14 Then
                ar.Read(Me._comHWVersion)
                ar.Read(Me._ctlHWVersion)
                ar.Read(Me._ctlVersion)
                ar.Read(Me._ctlRevision)
            End If
            If Me.ArchiveVersion >= 15 Then
                ar.Read(Me._tint)
            End If
        End If
    End Sub

#End Region 'IArchiveSerialization

#End Region 'IPersistence

    ''' <summary>
    ''' Both values are differences of unsigned addresses. Example: start 4096, end 12288 and last
    ''' used 6144 give a size of 8192 and 2048 used bytes. An end below start overflows and throws.
    ''' </summary>
    Friend Sub SetUserAreaInfo(ByVal startAddress As UInteger, ByVal endAddress As UInteger, ByVal lastUsedAddress As UInteger)
        _userAreaSize = CInt(endAddress - startAddress)
        _userAreaUsedBytes = CInt(lastUsedAddress - startAddress)
    End Sub

    ''' <summary>
    ''' Does nothing without a connection. Otherwise it keeps the device for LastFlashSaveInfo and
    ''' ReleaseFileTime, then reads the entire PRODUCT INFO entry. If that entry is missing, only
    ''' the device is stored.
    ''' </summary>
    Friend Sub UploadFromDevice(ByVal device As IDevice)
        If (Not device.Connection Is Nothing) Then
            _device = device
            Dim entry As ITableEntry = device.TablesList.GetEntry("PRODUCT INFO")
            If (Not entry Is Nothing) Then
                Parse(device.Connection.ReadDevice(entry.StartAddress, entry.ByteCount))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The control board version and revision are not in this data; they are filled only from an
    ''' archive.
    ''' </summary>
    Private Sub Parse(ByVal deviceData As DeviceReadData)
        Dim controller As String = String.Empty
        ' Reads four characters, and SetControllerType sets the device family before any other
        ' field is read.
        deviceData.Read(controller, CONTROLLER_TYPE_OFFSET, CONTROLLER_TYPE_LENGTH)
        SetControllerType(controller)

        deviceData.Read(Me._comVersion, COM_VERSION_OFFSET)
        deviceData.Read(Me._comRevision, COM_REVISION_OFFSET)

        Dim month As Byte
        deviceData.Read(month, COM_VERSION_DATE_OFFSET)
        Dim day As Byte
        deviceData.Read(day, COM_VERSION_DATE_OFFSET + 1)
        Dim century As Byte
        deviceData.Read(century, COM_VERSION_DATE_OFFSET + 2)
        Dim year As Byte
        deviceData.Read(year, COM_VERSION_DATE_OFFSET + 3)
        ' Example: bytes 3, 15, 20 and 24 give 15 March 2024. An invalid month or day makes the
        ' Date constructor throw.
        Me._comVersionDate = New Date((century * 100) + year, month, day)

        deviceData.Read(Me._swVersion, SW_VERSION_OFFSET)
        deviceData.Read(Me._swRevision, SW_REVISION_OFFSET)
        deviceData.Read(month, SW_VERSION_DATE_OFFSET)
        deviceData.Read(day, SW_VERSION_DATE_OFFSET + 1)
        deviceData.Read(century, SW_VERSION_DATE_OFFSET + 2)
        deviceData.Read(year, SW_VERSION_DATE_OFFSET + 3)
        Me._swVersionDate = New Date((century * 100) + year, month, day)

        deviceData.Read(Me._ioNameSize, IO_NAME_SIZE_OFFSET)
        deviceData.Read(Me._resolveVersion, RESOLVE_VERSION_OFFSET)
        deviceData.Read(Me._controllerHelpID, CONTROLLER_HELP_ID_OFFSET)
        ' Shorter tables are accepted, so each optional field is read only when the buffer reaches
        ' it. Otherwise the field keeps its previous or default value.
        If deviceData.Count >= (BRIDGE_TABLE_ADDRESS_OFFSET + BRIDGE_TABLE_ADDRESS_LENGTH) Then
            deviceData.Read(Me._bridgeAddress, BRIDGE_TABLE_ADDRESS_OFFSET)
        End If
        ' The test needs more than 24 bytes, and the value is read as a 2-byte Short.
        If deviceData.Count > TIME_FRACTION_OFFSET Then
            deviceData.Read(Me._timeFraction, TIME_FRACTION_OFFSET)
        End If
        If deviceData.Count > COMM_HW_VERSION_OFFSET Then
            deviceData.Read(Me._comHWVersion, COMM_HW_VERSION_OFFSET)
        End If
        If deviceData.Count > CONTROL_HW_VERSION_OFFSET Then
            deviceData.Read(Me._ctlHWVersion, CONTROL_HW_VERSION_OFFSET)
        End If
        ' Without all 36 bytes, _svnVersion stays as it was, which is Nothing at first.
        If deviceData.Count >= (SVN_VERSION_OFFSET + SVN_VERSION_LENGTH) Then
            deviceData.Read(Me._svnVersion, SVN_VERSION_OFFSET, SVN_VERSION_LENGTH)
        End If

        ' Overwrites the 1.024 default only when all four bytes are present.
        If deviceData.Count >= (TINT_OFFSET + TINT_LENGTH) Then
            deviceData.Read(Me._tint, TINT_OFFSET)
        End If
    End Sub

#End Region 'Methods

End Class
