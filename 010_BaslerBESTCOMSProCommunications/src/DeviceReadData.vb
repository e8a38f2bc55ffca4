Imports System.Collections.Generic
Imports System.Linq

Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Holds a block of bytes read from device memory, the device address of its first byte and the
''' byte order used for multi-byte reads. Offsets given to the read methods count from the start
''' of the buffer, not from StartAddress.
''' </summary>
Public NotInheritable Class DeviceReadData

    ''' <summary>
    ''' Start address is 0 and byte order is big-endian when this constructor is used.
    ''' </summary>
    Public Sub New(buffer As IEnumerable(Of Byte))
        If buffer IsNot Nothing Then
            ' Field initializers run before the constructor body, so _buffer is already an
            ' empty list here. The bytes are copied into that list, so later changes to the
            ' source do not show here.
            Me._buffer.AddRange(buffer)
        Else
            ' A Nothing source leaves the buffer as Nothing rather than empty, and every Read
            ' overload then throws ArgumentException.
            Me._buffer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The byte order chosen here applies to every Read overload and to the ReadXxx helpers
    ''' that take only an offset.
    ''' </summary>
    Public Sub New(buffer As IEnumerable(Of Byte), startAddress As UInt32, isLittleEndian As Boolean)
        If buffer IsNot Nothing Then
            Me._buffer.AddRange(buffer)
        Else
            Me._buffer = Nothing
        End If
        Me._startAddress = startAddress
        Me._isLittleEndian = isLittleEndian
    End Sub

    ''' <summary>
    ''' Status is fixed at construction; the other constructors leave it at
    ''' CONNECT_STATUS_SUCCESS.
    ''' </summary>
    Public Sub New(buffer As IEnumerable(Of Byte), startAddress As UInt32, isLittleEndian As Boolean, status As ConnectStatus)
        If buffer IsNot Nothing Then
            Me._buffer.AddRange(buffer)
        Else
            Me._buffer = Nothing
        End If
        Me._startAddress = startAddress
        Me._isLittleEndian = isLittleEndian
        Me._status = status
    End Sub

    Private _buffer As List(Of Byte) = New List(Of Byte)
    ''' <summary>
    ''' Localized message shared by the read methods; it is also used when the buffer is
    ''' Nothing, not only when a range is exceeded.
    ''' </summary>
    Private bufferRangeError As String = MLString.ml_string(178, "Offset and length were out of bounds for the buffer or count is greater than " & _
                                                                 "the number of elements from index to the end of the source collection.")
    ''' <summary>
    ''' False means big-endian, the byte order used when a constructor does not take one.
    ''' </summary>
    Private _isLittleEndian As Boolean = False
    Private ReadOnly _startAddress As UInt32
    Private ReadOnly _status As ConnectStatus = ConnectStatus.CONNECT_STATUS_SUCCESS

    ''' <summary>
    ''' Gets the buffer.
    ''' </summary>
    ''' <value>
    ''' The buffer.
    ''' </value>
    Public ReadOnly Property Buffer As IEnumerable(Of Byte)
        Get
            ' Exposes the internal list itself, not a copy.
            Return Me._buffer
        End Get
    End Property

    ''' <summary>
    ''' Gets the count.
    ''' </summary>
    ''' <value>
    ''' The count.
    ''' </value>
    Public ReadOnly Property Count As Integer
        Get
            Return Me._buffer.Count
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether this instance is little endian.
    ''' </summary>
    ''' <value>
    '''   <c>true</c> if this instance is little endian; otherwise, <c>false</c>.
    ''' </value>
    Public ReadOnly Property IsLittleEndian As Boolean
        Get
            Return Me._isLittleEndian
        End Get
    End Property

    ''' <summary>
    ''' Gets the start address.
    ''' </summary>
    ''' <value>
    ''' The start address.
    ''' </value>
    Public ReadOnly Property StartAddress As UInt32
        Get
            Return Me._startAddress
        End Get
    End Property

    ''' <summary>
    ''' Gets the status.
    ''' </summary>
    ''' <value>
    ''' The status.
    ''' </value>
    Public ReadOnly Property Status As ConnectStatus
        Get
            Return Me._status
        End Get
    End Property

    ''' <summary>
    ''' Appends the specified buffer.
    ''' </summary>
    ''' <param name="buffer">The buffer.</param>
    ''' <exception cref="System.ArgumentException">input parameter cannot be nothing</exception>
    Public Sub Append(buffer As DeviceReadData)
        ' Both the other instance and its buffer must be present; an empty buffer is accepted
        ' and adds nothing.
        If (buffer Is Nothing OrElse buffer.Buffer Is Nothing) Then
            Throw New ArgumentException("input parameter cannot be nothing")
        End If
        ' Only the bytes are taken; the other instance's StartAddress and byte order are
        ' ignored. New bytes continue from the old Count, so appending 20 bytes to 100 puts
        ' them at offsets 100 to 119.
        Me._buffer.AddRange(buffer.Buffer)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As Byte, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        ' Only the Nothing case is checked here; checking the offset is left to the conversion
        ' helper.
        value = Me._buffer.ToByte(offset)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As SByte, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        value = Me._buffer.ToSByte(offset)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As Int16, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        value = Me._buffer.ToInt16(offset, Me._isLittleEndian)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As UInt16, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        value = Me._buffer.ToUInt16(offset, Me._isLittleEndian)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As Int32, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        value = Me._buffer.ToInt32(offset, Me._isLittleEndian)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As UInt32, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        value = Me._buffer.ToUInt32(offset, Me._isLittleEndian)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As Single, offset As Integer)
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        value = Me._buffer.ToSingle(offset, Me._isLittleEndian)
    End Sub

    ''' <summary>
    ''' Reads the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="offset">The offset.</param>
    ''' <param name="size">The size.</param>
    ''' <exception cref="System.ArgumentException"></exception>
    Sub Read(ByRef value As String, offset As Integer, size As Integer)
        ' The range is checked before GetRange so an overrun raises the localized
        ' ArgumentException. For a 32-byte buffer at offset 24, a size of 8 passes and a size
        ' of 9 throws.
        If Me._buffer Is Nothing OrElse Me._buffer.Count < offset + size Then
            Throw New ArgumentException(bufferRangeError)
        End If
        ' The converted text is trimmed of leading and trailing white space before it is
        ' returned.
        value = StringUtils.ConvertNullTerminatedStringToVB(Me._buffer.GetRange(offset, size).ToArray()).Trim()
    End Sub

    ''' <summary>
    ''' Converts the current instance as byte.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <returns></returns>
    Public Function ReadByte(offset As Integer) As Byte
        Dim value As Byte
        Read(value, offset)
        Return value
    End Function

    ''' <summary>
    ''' Converts the current instance as signed integer 16 bits.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <returns></returns>
    Public Function ReadInt16(offset As Integer) As Int16
        Dim value As Int16
        Read(value, offset)
        Return value
    End Function

    ''' <summary>
    ''' Converts the current instanceto Int16 according to endianness.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <param name="isLittleEndian">if set to <c>true</c> [is little endian].</param>
    ''' <returns></returns>
    ''' <exception cref="System.ArgumentException"></exception>
    Public Function ReadInt16(offset As Integer, isLittleEndian As Boolean) As Short
        ' The byte order argument applies to this call only; the stored byte order is
        ' unchanged.
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        Return Me._buffer.ToInt16(offset, isLittleEndian)
    End Function

    ''' <summary>
    ''' Converts the current instance as signed integer 32 bits.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <returns></returns>
    Public Function ReadInt32(offset As Integer) As Int32
        Dim value As Int32
        Read(value, offset)
        Return value
    End Function

    ''' <summary>
    ''' Converts the current instanceto Int32 according to endianness.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <param name="isLittleEndian">if set to <c>true</c> [is little endian].</param>
    ''' <returns></returns>
    ''' <exception cref="System.ArgumentException"></exception>
    Public Function ReadInt32(offset As Integer, isLittleEndian As Boolean) As Int32
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        Return Me._buffer.ToInt32(offset, isLittleEndian)
    End Function

    ''' <summary>
    ''' Converts the current instance as signed integer 16 bits.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <returns></returns>
    Public Function ReadUInt16(offset As Integer) As UInt16
        Dim value As UInt16
        Read(value, offset)
        Return value
    End Function

    ''' <summary>
    ''' Converts the current instanceto UInt16 according to endianness.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <param name="isLittleEndian">if set to <c>true</c> [is little endian].</param>
    ''' <returns></returns>
    ''' <exception cref="System.ArgumentException"></exception>
    Public Function ReadUInt16(offset As Integer, isLittleEndian As Boolean) As UInt16
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If
        Return Me._buffer.ToUInt16(offset, isLittleEndian)
    End Function

    ''' <summary>
    ''' Converts the current instance as signed integer 32 bits.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <returns></returns>
    Public Function ReadUInt32(offset As Integer) As UInt32
        Dim value As UInt32
        Read(value, offset)
        Return value
    End Function

    ''' <summary>
    ''' Converts the current instanceto UInt32 according to endianness.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <param name="isLittleEndian">if set to <c>true</c> [is little endian].</param>
    ''' <returns></returns>
    ''' <exception cref="System.ArgumentException"></exception>
    Public Function ReadUInt32(offset As Integer, isLittleEndian As Boolean) As UInt32
        If Me._buffer Is Nothing Then
            Throw New ArgumentException(bufferRangeError)
        End If

        Return Me._buffer.ToUInt32(offset, isLittleEndian)
    End Function

    ''' <summary>
    ''' Converts the current instance as single-precision floating point number.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <returns></returns>
    Public Function ReadSingle(offset As Integer) As Single
        Dim value As Single
        Read(value, offset)
        Return value
    End Function

    ''' <summary>
    ''' Converts the current instance as string.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <param name="size">The size.</param>
    ''' <returns></returns>
    Public Function ReadString(offset As Integer, size As Integer) As String
        Dim value As String = String.Empty
        Read(value, offset, size)
        Return value
    End Function

    ''' <summary>
    ''' Subsets the specified subset.
    ''' </summary>
    ''' <param name="offset">The offset.</param>
    ''' <param name="size">The size.</param>
    ''' <returns></returns>
    Public Function Subset(offset As Integer, size As Integer) As DeviceReadData
        ' GetRange copies the bytes, and the subset's StartAddress is this one's plus offset,
        ' so device addresses stay aligned. A start of 4096 with offset 16 gives 4112. Status
        ' is not carried over, so the subset reports the default success status.
        Return New DeviceReadData(Me._buffer.GetRange(offset, size), CUInt(Me._startAddress + offset), Me._isLittleEndian)
    End Function

    ''' <summary>
    ''' Sets the little endian.
    ''' </summary>
    ''' <param name="isLittleEndian">if set to <c>true</c> [is little endian].</param>
    Friend Sub SetLittleEndian(isLittleEndian As Boolean)
        ' Changes the byte order for all later reads on this instance; subsets made earlier
        ' keep the order they were created with.
        Me._isLittleEndian = isLittleEndian
    End Sub

End Class
