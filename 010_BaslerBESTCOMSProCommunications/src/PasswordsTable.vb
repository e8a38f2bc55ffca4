' Reads a controller's password table and decodes it into password levels, purchased block numbers
' and an exciter name. A 16-byte header is checked first, and its counts set how much of the table
' to fetch next. Load supplies only the header buffer; Parse makes the second device read itself
' through Comm, so it needs a connection and a StartAddress already set. The results are kept in
' two dictionaries and a name field, which IsPasswordValid, IsBlockPurchased and ExciterName read.
' The controller ID from the header feeds SerialNumber.
Option Strict On
Option Explicit On

Public Class PasswordsTable : Inherits BaseDeviceTable

#Region " Constant"

    ''' <summary>Initial number of bytes to read from the unit.</summary>
    Private Const INITIAL_READ_SIZE As Integer = 16

    'The following strings appear in the password table data
    Private Const SECURITY_ID As String = "CHID"
    ''' <summary>
    ''' These two-character tags are checked at header offsets 8 and 12, and the four-character tag
    ''' at offset 0.
    ''' </summary>
    Private Const PASSWORD_HDR_ID As String = "PH"
    Private Const BLOCK_HDR_ID As String = "BH"
    Private Const PASSWORD_ID As String = "P"
    Private Const BLOCK_ID As String = "B"
    Private Const NAME_ID As String = "NAME"
    Private Const EXTENDED_FLAG As UShort = &HFEFF 'This Header should indicate that
    'the Exciter Name and Password values are full 24 chars.

    Private Const SECURITY_ID_OFFSET As Integer = 0
    ''' <summary>
    ''' Header layout: a tag at 0, a 32-bit controller ID at 4, the password tag at 8 with a 16-bit
    ''' count at 10, and the block tag at 12 with a 16-bit count at 14. That is sixteen bytes,
    ''' matching INITIAL_READ_SIZE.
    ''' </summary>
    Private Const SECURITY_ID_LENGTH As Integer = 4
    Private Const CONTROLLER_ID_OFFSET As Integer = 4 'Controller ID offset
    Private Const CONTROLLER_ID_LENGTH As Integer = 4 'Controller ID length
    Private Const PASSWORD_ID_OFFSET As Integer = 8 'PW hdr offset
    Private Const PASSWORD_ID_LENGTH As Integer = 2 'PW hdr length
    Private Const PASSWORD_COUNT_OFFSET As Integer = 10 ' PW count offset
    Private Const PASSWORD_COUNT_LENGTH As Integer = 2 ' PW count length
    Private Const BLOCK_ID_OFFSET As Integer = 12 'Blk hdr offset
    Private Const BLOCK_ID_LENGTH As Integer = 2 'Blk hdr length
    Private Const BLOCK_COUNT_OFFSET As Integer = 14 'Blk count offset
    Private Const BLOCK_COUNT_LENGTH As Integer = 2 'Blk count length

    ''' <summary>
    ''' A short password record is the 'P' tag, one level byte and 12 characters. An extended record
    ''' holds 24 characters instead, making 26 bytes.
    ''' </summary>
    Private Const PASSWORD_STRUCTURE_SIZE As Integer = 14 ' P1234567890ab
    Private Const PASSWORD_SIZE As Integer = 12 ' taking out "P1"
    Private Const PASSWORD_SIZE_EX As Integer = 24 ' 8910: Taking out "P1"

    ''' <summary>This is the offset from the start of the PasswordTable read to
    ''' where the password structure begins.</summary>
    Private Const PASSWORD_OFFSET As Integer = 4 * 4

    Private Const BLOCK_STRUCTURE_SIZE As Integer = 4 ' B0059

    Private Const EXCITER_NAME_ID_LENGTH As Integer = 4
    Private Const EXCITER_NAME_LENGTH As Integer = 12
    Private Const EXCITER_NAME_LENGTH_EX As Integer = 24

#End Region


#Region " Attributes "

    ''' <summary>
    ''' This stays at ILLEGAL_ADDRESS until a header passes the tag checks. At that value
    ''' SerialNumber gives no letter and the number 134217727.
    ''' </summary>
    Private _controllerID As UInteger = ILLEGAL_ADDRESS 'initialize as invalid address
    Private _passwordCount As Integer = 0
    Private _purchasedBlockCount As Integer = 0
    Private _exciterName As String = String.Empty
    ''' <summary>
    ''' Keyed by password level. Each Parse adds or overwrites entries and never removes any, so
    ''' levels from an earlier parse remain.
    ''' </summary>
    Private _passwords As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Only True values are stored here; a block missing from the map counts as not purchased.
    ''' </summary>
    Private _purchasedBlocks As New Dictionary(Of Integer, Boolean)

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger( _
            "Basler.BESTCOMCSPro.Communications.PasswordsTable")

#End Region


#Region " Properties"

    ''' <summary>The controller ID number. </summary>
    Public ReadOnly Property ControllerID() As UInteger
        Get
            Return _controllerID
        End Get
    End Property

    Public ReadOnly Property ExciterName() As String
        Get
            Return _exciterName
        End Get
    End Property

    ''' <summary>The 8 digit serial number of the unit.</summary>
    Public ReadOnly Property SerialNumber() As String
        Get
            Return ParseSN(ControllerID)
        End Get
    End Property

#End Region

#Region " Methods "

    Public Overrides Sub Load(ByVal startAddress As UInteger, ByVal byteCount As Integer)

        MyBase.StartAddress = startAddress
        MyBase.ByteCount = byteCount

        If byteCount > 0 Then
            ' Reads the caller's byte count, but Parse looks only at the first 16 bytes and
            ' fetches the rest of the table itself.
            Parse(Comm.ReadDevice(startAddress, byteCount, False, True, Nothing))
        End If

    End Sub

    Public Overrides Sub Load()
        ' Reads just the header; Parse works out the rest of the table size from the header's
        ' counts.
        Parse(Comm.ReadDevice(MyBase.StartAddress, INITIAL_READ_SIZE))
    End Sub

    ''' <summary>This overload is used in all other cases, we do not hard code table size.</summary>
    Public Overrides Sub Parse(ByVal buffer As DeviceReadData)

        Dim parseSuccess As Boolean = False

        ' 8910 sends extra dummy data. Total bytes in 8910 PT = 1108, 8808 = 1061
        If buffer.Count >= INITIAL_READ_SIZE Then
            ' All three tags must match before any counts are taken from the header.
            Dim securityID As String = buffer.ReadString(SECURITY_ID_OFFSET, SECURITY_ID_LENGTH)
            Dim pwHdr As String = buffer.ReadString(PASSWORD_ID_OFFSET, PASSWORD_ID_LENGTH)
            Dim blockHdr As String = buffer.ReadString(BLOCK_ID_OFFSET, BLOCK_ID_LENGTH)
            If securityID.Equals(SECURITY_ID) AndAlso pwHdr.Equals(PASSWORD_HDR_ID) AndAlso blockHdr.Equals(BLOCK_HDR_ID) Then
                _controllerID = buffer.ReadUInt32(CONTROLLER_ID_OFFSET)
                _passwordCount = buffer.ReadInt16(PASSWORD_COUNT_OFFSET)
                _purchasedBlockCount = buffer.ReadInt16(BLOCK_COUNT_OFFSET)
                ' A negative count from the signed reads fails the parse, and then the
                ' dictionaries and the name are left unchanged.
                parseSuccess = _passwordCount >= 0 AndAlso _purchasedBlockCount >= 0
            End If
        End If

        If parseSuccess Then
            ' Size of the short section. For example, 4 passwords and 2 blocks give 4*14 + 2*4 + 4
            ' + 12 = 80.
            Dim remainingBytesToRead As Integer = _
                    _passwordCount * PASSWORD_STRUCTURE_SIZE + _
                    _purchasedBlockCount * BLOCK_STRUCTURE_SIZE + _
                    EXCITER_NAME_ID_LENGTH + EXCITER_NAME_LENGTH

            ' Adds the extended section: a 2-byte flag, a 26-byte record per password, and the
            ' 24-character name with its tag. With 4 passwords this is 2 + 104 + 24 + 4 = 134, so
            ' 214 bytes in all.
            remainingBytesToRead += 2 + _
                    _passwordCount * (2 + PASSWORD_SIZE_EX) + _
                    EXCITER_NAME_LENGTH_EX + EXCITER_NAME_ID_LENGTH


            Dim passwordTableDetails As DeviceReadData = Comm.ReadDevice(CUInt(StartAddress + INITIAL_READ_SIZE), remainingBytesToRead, True, True, Nothing)
            ' If the read returns a different length, no records are decoded and only the header
            ' fields change.
            If passwordTableDetails.Count = remainingBytesToRead Then
                Dim index As Integer = 0
                ' Moves 14 bytes per record even when the tag is not 'P', which keeps the index on
                ' record boundaries.
                For count As Integer = 1 To _passwordCount
                    If passwordTableDetails.ReadString(index, 1).Equals(PASSWORD_ID) Then
                        Dim pwLevel As Integer = passwordTableDetails.ReadByte(index + 1)
                        ' Unlike the extended values, the 12-character value is stored without
                        ' trimming.
                        Dim pwValue As String = passwordTableDetails.ReadString(index + 2, PASSWORD_SIZE)
                        If _passwords.ContainsKey(pwLevel) Then
                            _passwords(pwLevel) = pwValue
                        Else
                            _passwords.Add(pwLevel, pwValue)
                        End If
                    End If
                    index += PASSWORD_STRUCTURE_SIZE
                Next

                ' Each block record is read with its 'B' tag at offset 1 and its number as a
                ' 16-bit value at offset 2. The index moves on 4 bytes only when the tag matches.
                For count As Integer = 0 To _purchasedBlockCount
                    If passwordTableDetails.ReadString(index + 1, 1).Equals(BLOCK_ID) Then
                        Dim blockNumber As Integer = passwordTableDetails.ReadInt16(index + 2)
                        If _purchasedBlocks.ContainsKey(blockNumber) Then
                            _purchasedBlocks(blockNumber) = True
                        Else
                            _purchasedBlocks.Add(blockNumber, True)
                        End If
                        index += BLOCK_STRUCTURE_SIZE
                    End If
                Next

                ' The short name is taken only when its "NAME" tag is present. When the tag is
                ' missing, the index is not moved past it.
                Dim nameID As String = passwordTableDetails.ReadString(index, EXCITER_NAME_ID_LENGTH).Trim
                If nameID.Equals(NAME_ID) Then
                    index += EXCITER_NAME_ID_LENGTH
                    _exciterName = passwordTableDetails.ReadString(index, EXCITER_NAME_LENGTH).Trim
                    index += EXCITER_NAME_LENGTH
                End If


                ' The extended section is decoded only when this flag follows. Its 24-character
                ' passwords overwrite the short ones at the same level, and its name replaces the
                ' short name.
                If passwordTableDetails.ReadUInt16(index) = EXTENDED_FLAG Then

                    index += 2

                    For count As Integer = 1 To _passwordCount
                        If passwordTableDetails.ReadString(index, 1).Trim.Equals(PASSWORD_ID) Then

                            Dim pwLevel As Integer = passwordTableDetails.ReadByte(index + 1)
                            Dim pwValue As String = passwordTableDetails.ReadString(index + 2, PASSWORD_SIZE_EX).Trim

                            If _passwords.ContainsKey(pwLevel) Then
                                _passwords(pwLevel) = pwValue
                            Else
                                _passwords.Add(pwLevel, pwValue)
                            End If

                        End If

                        ' Moves 26 bytes per record whether or not the tag matched.
                        index += (PASSWORD_SIZE_EX + 2)

                    Next

                    nameID = passwordTableDetails.ReadString(index, EXCITER_NAME_ID_LENGTH).Trim

                    If nameID.Equals(NAME_ID) Then

                        index += EXCITER_NAME_ID_LENGTH
                        _exciterName = passwordTableDetails.ReadString(index, EXCITER_NAME_LENGTH_EX).Trim

                    End If

                End If

            End If
        End If

    End Sub

#End Region

#Region " Functions"

    Friend Function IsBlockPurchased(ByVal blockNumber As Integer) As Boolean
        Dim isPurchased As Boolean = False
        ' TryGetValue leaves isPurchased False when the block number is unknown.
        _purchasedBlocks.TryGetValue(blockNumber, isPurchased)
        Return isPurchased
    End Function

    Friend Function IsPasswordValid(pwLevel As Integer, passWord As String) _
        As Boolean

        Dim validPassword As Boolean = False
        ' An unknown level is never valid. Otherwise the stored value must equal the given one
        ' under a case-sensitive comparison.
        If _passwords.ContainsKey(pwLevel) Then
            validPassword = (String.Compare(_passwords(pwLevel), passWord) = 0)
        End If

        Return validPassword

    End Function

    ''' <summary>
    ''' Get the SerialNumber
    ''' </summary>
    ''' <param name="id">ControllerID</param>
    ''' <returns>SerialNumber</returns>
    Public Function ParseSN(id As UInteger) As String
        Dim serial As String = String.Empty
        ' Format serial number from ID number
        Dim serialLetter As UInteger = id >> 27
        Dim serialNumber As UInteger = CUInt(id And &H7FFFFFF) '0000 0111 1111 1111 1111 1111 1111 1111
        Dim SN_FIRST_LETTER As Integer = System.Convert.ToInt32(AscW("A"c))
        Dim slString As String = String.Empty
        If (serialLetter < 26) Then
            slString = Convert.ToChar(SN_FIRST_LETTER + serialLetter).ToString()
        End If

        Return String.Format("{0}{1}", slString, serialNumber.ToString("D8"))
    End Function

#End Region

End Class
