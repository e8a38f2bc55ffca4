Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' Represents the address table structure used in the product
''' </summary>
Friend NotInheritable Class TableEntry
	Implements ITableEntry

	Private Const ADDRESS_TABLE_NAME_SIZE As Integer = 12

	''' <summary>
	''' Creates the table entry as empty.
	''' </summary>
	Friend Sub New()

	End Sub

	''' <summary>
	''' copies contents of an existing table entry
	''' </summary>
	''' <param name="tblEntry"></param>
	Friend Sub New(tblEntry As TableEntry)

		' A Nothing source leaves every property at its default: Name Nothing, addresses 0, Valid
		' False.
		If tblEntry IsNot Nothing Then
			With tblEntry
				Name = .Name
				StartAddress = .StartAddress
				EndAddress = .EndAddress
				ByteCount = .ByteCount
				Valid = .Valid
			End With
		End If

	End Sub
#Region "Iteminfo Implementation"

	Public Property ByteCount() As Integer Implements ITableEntry.ByteCount

	Public Property Name() As String Implements ITableEntry.Name

	Public Property StartAddress() As UInteger Implements ITableEntry.StartAddress

	Public Property EndAddress() As UInteger Implements ITableEntry.EndAddress

	Public Property Valid() As Boolean Implements ITableEntry.Valid

	''' <summary>
	''' Parses the table entry from the read data. This class doesn't call the read function.
	''' The calling class has to read the table entry from the device. The reason is that this
	''' is one part of an address block which is read as a whole block for performance reasons.
	''' </summary>
	''' <param name="deviceData"></param>
	''' <returns>True successful; false otherwise</returns>
	Friend Function Parse(deviceData As DeviceReadData) As Boolean

		' Entry layout is 20 bytes: 12-character name, 4-byte start address, 4-byte end address.
		Dim startIndex As Integer = 0

		deviceData.Read(Name, startIndex, ADDRESS_TABLE_NAME_SIZE)
		startIndex += ADDRESS_TABLE_NAME_SIZE

		deviceData.Read(StartAddress, startIndex)
		' Len of a UInteger is 4, so the end address is read at offset 16.
		startIndex += Len(StartAddress)

		deviceData.Read(EndAddress, startIndex)

		' Worked example: start 0x1000, end 0x1200 gives ByteCount 512. The end address is
		' exclusive in this count.
		ByteCount = CInt(EndAddress - StartAddress)

		' An empty name marks the entry invalid, though its addresses are still parsed and kept.
		If String.IsNullOrEmpty(Name) Then
			Valid = False
		Else
			Valid = True
		End If

		Return Valid
	End Function

#End Region

	Public Overrides Function ToString() As String
		' Example output: "CONFIG.   0x00001000 - 0x00001200".
		Return String.Format("{0}.   0x{1:X8} - 0x{2:X8}", Name, StartAddress, EndAddress)
	End Function
End Class
