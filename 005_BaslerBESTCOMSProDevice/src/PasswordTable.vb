' Reads the device's security area in two reads and caches it for the ISecurity queries.
' Load(token) stores the token and reads a 16-byte header at StartAddress. Parse checks the
' header's three text markers, takes the controller ID and the password and block counts, then
' sizes and reads the body that follows. The body fills the level-keyed password dictionary, the
' purchased-block dictionary and the exciter name. An optional extended section, marked by
' EXTENDED_FLAG, then overwrites passwords and name with longer fields, and GetPassword,
' IsBlockPurchased and ControllerID read only that cached state.
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Friend Class PasswordTable
	Inherits BaseDeviceTable
	Implements ISecurity

	''' <summary>
	''' The header is 16 bytes: a 4-character marker at 0, the controller ID at 4, "PH" at 8 with
	''' the password count at 10, and "BH" at 12 with the block count at 14, matching the offsets
	''' below.
	''' </summary>
	Private Const INITIAL_READ_SIZE As Integer = 16
#Region " Field identifier constants "

	Private Const SECURITY_ID As String = "CHID"
	Private Const PASSWORD_HDR_ID As String = "PH"
	Private Const BLOCK_HDR_ID As String = "BH"
	Private Const PASSWORD_ID As String = "P"
	Private Const BLOCK_ID As String = "B"
	Private Const NAME_ID As String = "NAME"
	Private Const EXTENDED_FLAG As UShort = &HFEFF

#End Region

#Region "Read Sizes and Offsets"

    Private Const SECURITY_ID_OFFSET As Integer = 0
    Private Const SECURITY_ID_LENGTH As Integer = 4 'ushort

    Private Const CONTROLLER_ID_OFFSET As Integer = 4
    Private Const CONTROLLER_ID_LENGTH As Integer = 4 'ushort

	Private Const PASSWORD_ID_OFFSET As Integer = 8
	Private Const PASSWORD_ID_LENGTH As Integer = 2 'two characters

	Private Const PASSWORD_COUNT_OFFSET As Integer = 10
	Private Const PASSWORD_COUNT_LENGTH As Integer = 2

	Private Const BLOCK_ID_OFFSET As Integer = 12
	Private Const BLOCK_ID_LENGTH As Integer = 2 'two characters

	Private Const BLOCK_COUNT_OFFSET As Integer = 14
	Private Const BLOCK_COUNT_LENGTH As Integer = 2

	''' <summary>
	''' Each standard password slot is 14 bytes: the "P" marker, one level byte, then 12 password
	''' characters; extended slots add 12 more for the 24-character field, giving 26.
	''' </summary>
	Private Const PASSWORD_STRUCTURE_SIZE As Integer = 14
	Private Const PASSWORD_SIZE As Integer = 12
	Private Const PASSWORD_SIZE_EX As Integer = 24
	Private Const PASSWORD_OFFSET As Integer = 16

	''' <summary>
	''' As Parse reads it, a block slot is 4 bytes: one leading byte, the "B" marker, then a 2-byte
	''' block number.
	''' </summary>
	Private Const BLOCK_STRUCTURE_SIZE As Integer = 4

	Private Const EXCITER_NAME_ID_LENGTH As Integer = 4
	Private Const EXCITER_NAME_LENGTH As Integer = 12
	Private Const EXCITER_NAME_LENGTH_EX As Integer = 24

#End Region

	''' <summary>
	''' Fields are passed ByRef to DeviceReadData.Read, which fills them in place.
	''' </summary>
	Friend _controllerID As UInteger
	Private _passwordCount As Short
	Private _purchasedBlockCount As Short
	Friend _exciterName As String
	''' <summary>
	''' Keyed by the level byte read from the device; a later record with the same level replaces
	''' the earlier password.
	''' </summary>
	Private ReadOnly _passwords As New Dictionary(Of Integer, String)
	Private ReadOnly _purchasedBlocks As New Dictionary(Of Integer, Boolean)
	Private _token As CancellationToken

	''' <summary>
	''' These defaults stand until Parse reads a header whose markers match and, for the name, a
	''' NAME record.
	''' </summary>
	Sub New()
		_controllerID = 0
		_passwordCount = 0
		_purchasedBlockCount = 0
		_exciterName = MLString.ml_string(64, "Undefined")
	End Sub

	Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.PasswordTable")

	Public ReadOnly Property ControllerID() As UInteger Implements ISecurity.ControllerID
		Get
			Return _controllerID
		End Get
	End Property

	Public Property ExciterName As String Implements ISecurity.ExciterName
		Get
			Return _exciterName
		End Get
		Set(value As String)
			_exciterName = value
			Throw New NotImplementedException
		End Set
	End Property

	Public Function GetPassword(level As SecurityLevel) As String Implements ISecurity.GetPassword
		Dim returnedString = String.Empty
		' TryGetValue leaves the output as Nothing on a miss, so it is reset to String.Empty;
		' callers get an empty string for any level that was not read.
		If _passwords.TryGetValue(level, returnedString) = False Then
			returnedString = String.Empty
		End If
		Return returnedString
	End Function

	Public Function SetPassword(level As SecurityLevel, password As String) As Boolean Implements ISecurity.SetPassword
		Throw New NotImplementedException
	End Function

	Public Function IsBlockPurchased(blockNumber As Integer) As Boolean Implements ISecurity.IsBlockPurchased
		Dim retVal As Boolean = False

		' Blocks the device did not list report False.
		If _purchasedBlocks.ContainsKey(blockNumber) Then
			retVal = _purchasedBlocks(blockNumber)
		End If

		Return retVal

	End Function

	''' <summary>
	''' Loads the passwords from the device while observing
	'''  the cancellation toke provided.
	''' </summary>
	''' <param name="token"></param>
	''' <returns></returns>
	Public Overloads Function Load(token As CancellationToken) As Boolean
		' Parse checks _token for cancellation, so it must be set before Parse runs.
		_token = token
		Return Parse(Connection.ReadDevice(StartAddress, INITIAL_READ_SIZE))
	End Function

	''' <summary>
	''' Only Load(token) reads this table; these overloads throw, so callers must pass a token.
	''' </summary>
	Public Overrides Function Load() As Boolean
		Throw New NotImplementedException("UserAreaTable::Load cannot be used")
	End Function

	Public Overrides Function Load(startAddress As UInteger) As Boolean
		Throw New NotImplementedException("UserAreaTable::Load cannot be used")
	End Function

	Public Overrides Function Load(startAddress As UInteger, byteCount As Integer) As Boolean
		Throw New NotImplementedException("UserAreaTable::Load cannot be used")
	End Function

	''' <summary>
	'''  Parses the password from the data read from the device.
	''' </summary>
	''' <param name="deviceData"></param>
	''' <returns></returns>
	Public Overrides Function Parse(deviceData As DeviceReadData) As Boolean

		Using log.VerboseCall()
			Dim retVal = False 'default for now

			'read block header
			Dim ID As String = String.Empty
			Dim passwordHdr As String = String.Empty
			Dim blockHdr As String = String.Empty

			deviceData.Read(ID, SECURITY_ID_OFFSET, SECURITY_ID_LENGTH)
			deviceData.Read(passwordHdr, PASSWORD_ID_OFFSET, PASSWORD_ID_LENGTH)
			deviceData.Read(blockHdr, BLOCK_ID_OFFSET, BLOCK_ID_LENGTH)

			' The controller ID and counts are read only when all three markers match; otherwise
			' the counts keep their previous values.
			If ID.Equals(SECURITY_ID) AndAlso
			 passwordHdr.Equals(PASSWORD_HDR_ID) AndAlso
			 blockHdr.Equals(BLOCK_HDR_ID) Then
				deviceData.Read(_controllerID, CONTROLLER_ID_OFFSET)
				deviceData.Read(_passwordCount, PASSWORD_COUNT_OFFSET)
				deviceData.Read(_purchasedBlockCount, BLOCK_COUNT_OFFSET)
				retVal = True
			End If

			If retVal AndAlso Not _token.IsCancellationRequested Then
				' Example with 2 passwords and 3 blocks: 28 + 12 + 16 gives 56 bytes of standard
				' data, and the extended part adds 2 + 52 + 24 + 4 = 82, so 138 bytes are read.
				Dim exciterStructureSize As Integer = _passwordCount * PASSWORD_STRUCTURE_SIZE
				exciterStructureSize += _purchasedBlockCount * BLOCK_STRUCTURE_SIZE
				exciterStructureSize += EXCITER_NAME_ID_LENGTH + EXCITER_NAME_LENGTH 'exciter name

				'account for the password table extended data
				exciterStructureSize += 2 + _passwordCount * 26 + 24 + 4

				' The extended part counted above is a 2-byte flag, a 26-byte slot per password, a
				' 24-character name and its 4-character marker. The read starts just past the
				' 16-byte header.
				Dim readData As DeviceReadData = Connection.ReadDevice(StartAddress + INITIAL_READ_SIZE, exciterStructureSize,
				   True, True, Nothing)
				' A short read returns False before any cached value changes.
				If readData.Count <> exciterStructureSize Then Return False
				' Running offset into the body read above.
				Dim nameStart As Integer = 0

				'read passwords
				For index As Integer = 1 To _passwordCount
					Dim chunkID As String = String.Empty
					Dim level As Byte
					Dim returnedPassword As String = String.Empty

					readData.Read(chunkID, nameStart, 1)
					If chunkID.Equals(PASSWORD_ID) Then
						readData.Read(level, nameStart + 1)
						readData.Read(returnedPassword, nameStart + 2, PASSWORD_SIZE)
						If _passwords.ContainsKey(level) Then
							_passwords(level) = returnedPassword
						Else
							_passwords.Add(level, returnedPassword)
						End If

					End If
					' The offset advances by a full slot even when the marker does not match,
					' which keeps later slots aligned.
					nameStart += PASSWORD_STRUCTURE_SIZE

				Next
				'read block list
				For index As Integer = 0 To _purchasedBlockCount
					Dim chunkID As String = String.Empty
					Dim blockNumber As UShort

					' The offset moves only past slots whose marker matches, so the name search
					' starts at the first slot without one.
					readData.Read(chunkID, nameStart + 1, 1)
					If chunkID.Equals(BLOCK_ID) Then
						'reading as a string here because a character's used as the chunk ID
						' and the device data read returns the 1st character of a key value
						readData.Read(blockNumber, nameStart + 2)
						If _purchasedBlocks.ContainsKey(blockNumber) Then
							_purchasedBlocks(blockNumber) = True
						Else
							_purchasedBlocks.Add(blockNumber, True)
						End If
						nameStart += BLOCK_STRUCTURE_SIZE
					End If

				Next

				'handle the exciter name
				Dim nameID As String = String.Empty
				readData.Read(nameID, nameStart, EXCITER_NAME_ID_LENGTH)

				' Without a NAME marker the offset is left in place, and the extended flag is
				' tested at that same position.
				If nameID.Equals(NAME_ID) Then
					nameStart += EXCITER_NAME_ID_LENGTH
					'we have an exciter name.
					readData.Read(_exciterName, nameStart, EXCITER_NAME_LENGTH)
					nameStart += EXCITER_NAME_LENGTH

				End If

				If readData.ReadUInt16(nameStart) = EXTENDED_FLAG Then
					' Len of a UShort is 2, so this steps over the flag.
					nameStart += Len(EXTENDED_FLAG)

					'read passwords
					For index As Integer = 1 To _passwordCount
						Dim chunkID As String = String.Empty
						Dim exLevel As Byte
						Dim returnedPassword As String = String.Empty

						readData.Read(chunkID, nameStart, 1)
						If chunkID.Equals(PASSWORD_ID) Then
							readData.Read(exLevel, nameStart + 1)
							readData.Read(returnedPassword, nameStart + 2, PASSWORD_SIZE_EX)
							If _passwords.ContainsKey(exLevel) Then
								_passwords(exLevel) = returnedPassword
							Else
								_passwords.Add(exLevel, returnedPassword)
							End If

						End If
						nameStart += PASSWORD_STRUCTURE_SIZE + 12

					Next

					'read exciter name
					readData.Read(nameID, nameStart, EXCITER_NAME_ID_LENGTH)

					' The 24-character extended name replaces any name read from the standard
					' record.
					If nameID.Equals(NAME_ID) Then
						nameStart += EXCITER_NAME_ID_LENGTH
						'we have an exciter name.
						readData.Read(_exciterName, nameStart, EXCITER_NAME_LENGTH_EX)
						log.VerboseFormat("Exciter Name {0}", _exciterName)

					End If
				End If
			ElseIf _token.IsCancellationRequested Then
				' Any cancellation seen here raises OperationCanceledException instead of
				' returning, whether or not the header matched.
				_token.ThrowIfCancellationRequested()
			End If

			Return True
		End Using
	End Function

	Public Function IsPasswordValid(passwordLevel As Integer, password As String) As Boolean
		Throw New NotImplementedException()
	End Function
End Class
