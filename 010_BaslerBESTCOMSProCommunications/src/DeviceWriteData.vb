' Collects typed values for a write to a device and turns them into one byte sequence. Each Add
' method wraps its argument in a small DeviceValue subclass and appends it to a private list.
' GetBytes then asks every entry for its bytes, in the order added, with the same byte-order flag.
' The numeric wrappers pass their conversion to BinaryUtils, the string wrapper encodes UTF-8 and
' fits it to a fixed size, and the byte and byte-array wrappers ignore the byte-order flag.
Imports Basler.BESTCOMSPro.Utilities

Public Class DeviceWriteData
    ''' <summary>
    ''' Values are kept in the order they were added. Nothing here removes them, so calling GetBytes
    ''' on a reused instance includes every earlier value again.
    ''' </summary>
    Private _deviceData As New List(Of IDeviceValue)
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Communications.DeviceWriteData")

    Public Sub AddByte(ByVal value As Byte)
        _deviceData.Add(New ByteValue(value))
    End Sub

    ''' <summary>
    ''' maxSize caps the encoded byte count, and padToMaxSize also fills short strings up to it.
    ''' With maxSize 4 and padding, "AB" becomes four bytes.
    ''' </summary>
    Public Sub AddString(ByVal value As String, ByVal maxSize As Integer, ByVal padToMaxSize As Boolean)
        _deviceData.Add(New StringValue(value, maxSize, padToMaxSize))
    End Sub

    Public Sub AddInt32(ByVal value As Integer)
        _deviceData.Add(New Int32Value(value))
    End Sub

    Public Sub AddInt16(ByVal value As Int16)
        _deviceData.Add(New Int16Value(value))
    End Sub

    Public Sub AddUInt32(ByVal value As UInt32)
        _deviceData.Add(New UInt32Value(value))
    End Sub

    Public Sub AddUInt16(ByVal value As UInt16)
        _deviceData.Add(New UInt16Value(value))
    End Sub

    Public Sub AddSingle(ByVal value As Single)
        _deviceData.Add(New SingleValue(value))
    End Sub

    ''' <summary>
    ''' The bytes are stored as given, and their GetBytes returns them unchanged whatever byte order
    ''' is asked for.
    ''' </summary>
    Public Sub AddByteArray(ByVal byteList As IEnumerable(Of Byte))
        _deviceData.Add(New ByteArrayValue(byteList))
    End Sub

    ''' <summary>
    ''' Concatenates each value's bytes in insertion order. For example, AddByte(1) then
    ''' AddUInt16(2) gives three bytes: the single byte first, then the two bytes whose order
    ''' BinaryUtils picks from the flag. With no values added, the result is empty.
    ''' </summary>
    Public Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
        Dim result As New List(Of Byte)

        For Each value As IDeviceValue In _deviceData
            result.AddRange(value.GetBytes(isLittleEndian))
        Next value

        Return result
    End Function


#Region " Device Values "

    ''' <summary>
    ''' Wraps a signed 32-bit value. The other numeric wrappers below follow the same pattern, each
    ''' with its own BinaryUtils converter.
    ''' </summary>
    Public Class Int32Value
        Inherits DeviceValue
        Private ReadOnly _value As Int32

        Public Sub New(ByVal value As Int32)
            _value = value
        End Sub

        Public ReadOnly Property Value As Int32
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' BinaryUtils receives the opposite of isLittleEndian, and every numeric wrapper here
        ''' inverts the flag the same way before the call.
        ''' </summary>
        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return BinaryUtils.Int32ToByteArray(Value, Not isLittleEndian)
        End Function
    End Class

    Public Class Int16Value
        Inherits DeviceValue

        Private ReadOnly _value As Int16

        Public Sub New(ByVal value As Int16)
            _value = value
        End Sub

        Public ReadOnly Property Value As Int16
            Get
                Return _value
            End Get
        End Property

        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return BinaryUtils.Int16ToByteArray(Value, Not isLittleEndian)
        End Function
    End Class

    Public Class UInt32Value
        Inherits DeviceValue

        Private ReadOnly _value As UInt32

        Public Sub New(ByVal value As UInt32)
            _value = value
        End Sub

        Public ReadOnly Property Value As UInt32
            Get
                Return _value
            End Get
        End Property

        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return BinaryUtils.UInt32ToByteArray(Value, Not isLittleEndian)
        End Function
    End Class

    Public Class UInt16Value
        Inherits DeviceValue

        Private ReadOnly _value As UInt16

        Public Sub New(ByVal value As UInt16)
            _value = value
        End Sub

        Public ReadOnly Property Value As UInt16
            Get
                Return _value
            End Get
        End Property

        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return BinaryUtils.UInt16ToByteArray(Value, Not isLittleEndian)
        End Function
    End Class

    Public Class SingleValue
        Inherits DeviceValue

        Private ReadOnly _value As Single

        Public Sub New(ByVal value As Single)
            _value = value
        End Sub

        Public ReadOnly Property Value As Single
            Get
                Return _value
            End Get
        End Property

        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return BinaryUtils.SingleToByteArray(Value, Not isLittleEndian)
        End Function
    End Class

    Public Class ByteValue
        Inherits DeviceValue

        Private ReadOnly _value As Byte

        Public Sub New(ByVal value As Byte)
            _value = value
        End Sub

        Public ReadOnly Property Value As Byte
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' A single byte has no byte order, so the flag is ignored and a one-element list is
        ''' returned.
        ''' </summary>
        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return New List(Of Byte)(New Byte() {Value})
        End Function
    End Class

    ''' <summary>
    ''' Holds a string together with a fixed field size, so the bytes produced never exceed that
    ''' size.
    ''' </summary>
    Public Class StringValue
        Inherits DeviceValue

        Private ReadOnly _value As String
        Private ReadOnly _maxSize As Integer
        Private ReadOnly _padToMaxSize As Boolean

        Public Sub New(ByVal value As String, ByVal maxSize As Integer, ByVal padToMaxSize As Boolean)
            _value = value
            _maxSize = maxSize
            _padToMaxSize = padToMaxSize
        End Sub

        Public ReadOnly Property Value As String
            Get
                Return _value
            End Get
        End Property

        Private ReadOnly Property MaxSize As Integer
            Get
                Return _maxSize
            End Get
        End Property


        Private ReadOnly Property PadToMaxSize As Boolean
            Get
                Return _padToMaxSize
            End Get
        End Property


        ''' <summary>
        ''' Encodes as UTF-8, pads with zero bytes when PadToMaxSize is set, then drops bytes past
        ''' MaxSize whether or not padding is on. For example, "HELLO" with MaxSize 3 gives the
        ''' bytes of "HEL". "HI" with MaxSize 4 and padding gives H, I, 0, 0, and without padding it
        ''' stays two bytes.
        ''' </summary>
        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Dim result As List(Of Byte) = StringUtils.UTF8StringToByteArray(Value).ToList()

            'If the device is padding the data with spaces, we do too to clear out the string
            If PadToMaxSize Then
                If result.Count < MaxSize Then
                    result.AddRange(Enumerable.Repeat(CByte(0), MaxSize - result.Count))
                End If
            End If

            'Trim the array to just whats needed
            If result.Count > MaxSize Then
                ' Removes from the end backwards so the indexes still to be visited do not shift.
                ' A 7-byte result with MaxSize 4 loses indexes 6, 5 and 4.
                For i As Integer = result.Count - 1 To MaxSize Step -1
                    result.RemoveAt(i)
                Next i
            End If

            Return result
        End Function
    End Class

    Public Class ByteArrayValue
        Inherits DeviceValue


        Private ReadOnly _value As New List(Of Byte)
        Private ReadOnly _maxSize As Integer

        Public Sub New(ByVal value As IEnumerable(Of Byte))
            _value.AddRange(value)
            ' MaxSize records the length supplied at construction, and GetBytes does not use it.
            _maxSize = value.Count
        End Sub


        Public ReadOnly Property Value As IEnumerable(Of Byte)
            Get
                Return _value
            End Get
        End Property

        Public ReadOnly Property MaxSize As Int32
            Get
                Return _maxSize
            End Get
        End Property


        ''' <summary>
        ''' Returns the stored list itself rather than a new one, and ignores the byte-order flag.
        ''' </summary>
        Public Overrides Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte)
            Return Value
        End Function
    End Class

#End Region

    ''' <summary>
    ''' Base for every wrapper above. DeviceWriteData stores them through IDeviceValue and only ever
    ''' calls GetBytes on them.
    ''' </summary>
    Public MustInherit Class DeviceValue
        Implements IDeviceValue

        Public MustOverride Function GetBytes(ByVal isLittleEndian As Boolean) As IEnumerable(Of Byte) Implements IDeviceValue.GetBytes
    End Class


End Class
