''' ----------------------------------------------------------------------------
''' <summary>
''' Provides a circular array of the specified length.  Adding an item to
''' the circular array beyond the specified length causes the oldest data 
''' to be aged off.
''' </summary>
''' ----------------------------------------------------------------------------
Public Class CircularArray(Of T)
    'Different purposes for each array:
    '1 - _baseArray is the base array used to retrieve values
    '2 - _facadeArray is reordered by the Array property to have its earliest value first
    Private ReadOnly _baseArray() As T
    ''' <summary>
    ''' Refilled and returned by every read of Array, so a reference returned earlier changes when
    ''' Array is read again.
    ''' </summary>
    Private ReadOnly _facadeArray() As T
    ''' <summary>
    ''' Index of the next write. It can equal the length after a Push, and it is wrapped back to 0
    ''' at the next Push or read.
    ''' </summary>
    Private _head As Integer
    ''' <summary>
    ''' Becomes True on the push that writes the last slot and never goes back to False.
    ''' </summary>
    Private _isFilled As Boolean

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a circular array of the specified length.
    ''' </summary>
    ''' <param name="length">Length of circular array.
    ''' </param>
    ''' ----------------------------------------------------------------------------
    Public Sub New(ByVal length As Integer)
        ' length must be at least 1. With 0 the arrays are empty and the next Push divides by
        ' zero.
        ReDim _baseArray(0 To length - 1)
        ReDim _facadeArray(0 To length - 1)
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets an array of data where index (0 To Size - 1) and value with oldest
    ''' data first. As new data is pushed into the circular array, it replaces
    ''' the oldest data.
    ''' For example:
    '''   If the size of the array is 3 and the data added is the 
    '''   following:
    '''   (1,2,3,4,5)
    '''   Then Array property of the circular array contains the following data:
    '''   (3,4,5)
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public ReadOnly Property Array() As T()
        Get
            ' Reading starts at _head, which is the oldest slot once the array is full, and DivRem
            ' wraps past the end, so a _head of 3 with length 3 reads slot 0 first. Before the
            ' array is full, unwritten slots hold the default of T and come first: length 3 with 1
            ' and 2 pushed gives (0, 1, 2) for Integer.
            Dim relativeIndex As Integer = _head
            For i As Integer = 0 To _baseArray.Length - 1
                'Make the _head relative index within range
                Math.DivRem(relativeIndex, _baseArray.Length, relativeIndex)

                'Used the modified index to find the value in _baseArray
                'Use the non-modified index as the array index in _facadeArray
                _facadeArray(i) = _baseArray(relativeIndex)

                'increment the relative index by one
                relativeIndex += 1
            Next

            Return _facadeArray
        End Get
    End Property

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets an array of data where index (0 To Size - 1) and value is 
    ''' the data as stored in the underlying array.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public ReadOnly Property BaseArray() As T()
        Get
            ' The internal array itself is returned in storage order, so writing into it changes
            ' the circular array.
            Return _baseArray
        End Get
    End Property

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets if the data has filled up the circular array.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public ReadOnly Property IsFilled() As Boolean
        Get
            Return _isFilled
        End Get
    End Property

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Place the data in the next available cell in the array
    ''' </summary>
    ''' <param name="value">Value to be added.</param>
    ''' ----------------------------------------------------------------------------
    Public Sub Push(ByVal value As T)
        ' Checked before the write, so with length 3 the third Push sets IsFilled.
        If Not _isFilled AndAlso _head = _baseArray.Length - 1 Then
            _isFilled = True
        End If

        ' Wraps a _head left at the length back to 0 before writing, e.g. 3 becomes 0 for length
        ' 3.
        Math.DivRem(_head, _baseArray.Length, _head)
        _baseArray(_head) = value
        _head += 1
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve an element that is the specified number of elements before the location
    ''' of the newest element in the array.
    ''' </summary>
    ''' <param name="indexBackFromHead">Location in array of value. Beginning with 0 to Size - 1
    ''' where 0 is most recent data value and Size - 1 is the oldest value.</param>
    ''' <returns>The specified element.</returns>
    ''' <exception cref="IndexOutOfRangeException">The specified 
    ''' <paramref name="indexBackFromHead"/> is outside of the bounds of the circular 
    ''' array.</exception>
    ''' ----------------------------------------------------------------------------
    Public Function [Get](ByVal indexBackFromHead As Integer) As T
        ' With length 3 after pushing 1 to 5, _head is 2. Get(0) reads slot 1 (value 5) and Get(2)
        ' reads slot -1 + 3 = 2 (value 3). Before the array is filled, indexes past the pushed
        ' count return default values. Keep indexBackFromHead within 0 to Size - 1.
        Dim relativeIndex As Integer = _head - indexBackFromHead - 1
        relativeIndex = If(relativeIndex < 0, relativeIndex + _baseArray.Length, relativeIndex)
        Math.DivRem(relativeIndex, _baseArray.Length, relativeIndex)

        Return _baseArray(relativeIndex)
    End Function

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Copies the circular array. The data is copied from oldest to newest.
    ''' In cases where the new size is less than the number of elements in
    ''' the circular array the oldest data will be pushed off the stack.
    ''' </summary>
    ''' <param name="newSize">New size of the circular array.</param>
    ''' <returns>A copy of the circular array with the specified length.</returns>
    ''' ----------------------------------------------------------------------------
    Public Function Copy(ByVal newSize As Integer) As CircularArray(Of T)
        ' Pushes from oldest to newest, so when newSize is smaller only the newest values remain:
        ' (3, 4, 5) copied to size 2 gives (4, 5). The default-valued slots of an unfilled array
        ' are pushed too and count towards IsFilled of the copy.
        Dim data As New CircularArray(Of T)(newSize)
        Dim oldestFirst() As T = Me.Array

        For i As Integer = 0 To oldestFirst.Length - 1
            data.Push(oldestFirst(i))
        Next

        Return data
    End Function

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the size of the circular array.
    ''' </summary>
    ''' <returns>Size.</returns>
    ''' ----------------------------------------------------------------------------
    Public Function Size() As Integer
        ' This is the capacity, not the number of values pushed.
        Return _baseArray.Length
    End Function
End Class
