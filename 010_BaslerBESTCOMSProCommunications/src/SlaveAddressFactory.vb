''' <summary>
''' Parse sets both fields to the same value, so they differ only after a caller edits
''' newAddress.
''' </summary>
Public Class AddressStructure
    Public Property currentAddress As Byte
    Public Property newAddress As Byte
End Class

''' <summary>
''' Both addresses always exist and default to 0 until Parse fills them.
''' </summary>
Public Class SlaveAddressConfiguration
    Private _addr1 As New AddressStructure
    Private _addr2 As New AddressStructure

    Public ReadOnly Property SlaveAddress1 As AddressStructure
        Get
            Return _addr1
        End Get
    End Property

    Public ReadOnly Property SlaveAddress2 As AddressStructure
        Get
            Return _addr2
        End Get
    End Property
End Class

Friend NotInheritable Class SlaveAddressFactory
    ''' <summary>
    ''' Private constructor so that no instance of this class can be created.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Parses the data into the <see cref="SlaveAddressConfiguration"/>.
    ''' </summary>
    ''' <param name="dataList">Byte array representing the SlaveAddressConfiguration register contents.</param>
    ''' <returns>Returns a <see cref="SlaveAddressConfiguration"/>.</returns>
    Public Shared Function Parse(dataList As List(Of Byte)) As SlaveAddressConfiguration
        Dim config As New SlaveAddressConfiguration
        ' Only a two-byte register is decoded. Any other length, including empty, returns both
        ' addresses as 0 without an error.
        If (dataList.Count = 2) Then
            config.SlaveAddress1.currentAddress = dataList(0)
            ' newAddress starts equal to currentAddress, so an unedited configuration writes
            ' back the same bytes.
            config.SlaveAddress1.newAddress = dataList(0)
            config.SlaveAddress2.currentAddress = dataList(1)
            config.SlaveAddress2.newAddress = dataList(1)
        End If
        Return config
    End Function

    ''' <summary>
    ''' Generates the data list used to write to the <see cref="SlaveAddressConfiguration"/> register.
    ''' </summary>
    ''' <param name="config">The <see cref="SlaveAddressConfiguration"/> object used to write data to the SlaveAddressConfiguration register.</param>
    Public Shared Function DeParse(config As SlaveAddressConfiguration) As List(Of Byte)
        ' The result always has two bytes, address 1 first, taken from newAddress. For
        ' example, Parse({1,247}) followed by setting SlaveAddress2.newAddress = 10 gives
        ' {1,10}.
        Dim returnList As New List(Of Byte)
        With config
            returnList.Add(.SlaveAddress1.newAddress)
            returnList.Add(.SlaveAddress2.newAddress)
        End With
        Return returnList
    End Function
End Class
