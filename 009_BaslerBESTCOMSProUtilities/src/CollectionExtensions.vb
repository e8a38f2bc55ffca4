''' <summary>
''' Extensions to IEnumerable collections.
''' </summary>
Public Module CollectionExtensions

#Region "Functions"

''' <summary>
''' Returns a portion of the source collection of specified size beginning at the specified offset using 
''' fast forward approach.
''' </summary>
''' <typeparam name="T">The element type.</typeparam>
''' <param name="source">The collection of elements to get the range from.</param>
''' <param name="start">The index to the first element to include in the range.</param>
''' <param name="count">The number of elements to include in the range.</param>
''' <returns>An IEnumerable representing the range of elements in the source collection.</returns>
''' <exception cref="System.ArgumentException">
''' If the sum of <paramref name="start"/> and <paramref name="count"/> is greater than the number of
''' elements in <paramref name="source"/> and <paramref name="count"/> is not equal to zero.
''' </exception>
''' <remarks>
''' Every call to this extension MUST enumerate the source collection from the start until the
''' range of elements is found.  Therefore, this extension is best used with very small collections.
''' </remarks>
<Runtime.CompilerServices.Extension()>
Public Function GetRange(Of T)(ByVal source As IEnumerable(Of T), ByVal start As Integer, ByVal count As Integer) As IEnumerable(Of T)
    If count = 0 Then
        Return source.Take(0)
    End If

    If start < 0 OrElse count < 0 OrElse start > source.Count() - count Then
        Throw New ArgumentException(MLString.ml_string(226, "Offset and length were out of bounds for the array or count is greater than the number of elements from index to the end of the source collection"))
    End If

    Return source.Skip(start).Take(count)
End Function

''' <summary>
''' Returns the Byte from the source collection starting at the specified <paramref name="offset"/>
''' using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements to get value from.</param>
''' <param name="offset">The index to the element to include in the value.</param>
''' <returns>AByte from the source collection at the specified <paramref name="offset"/>.</returns>
''' <exception cref="System.ArgumentException">If the <paramref name="offset"/> is out of range of the source collection.</exception>
''' <remarks>
''' Every call to this extension MUST enumerate the source collection from the start until the
''' offset of the element describes the range used for convertion.
''' Therefore, this extension is best used with very small collections.
''' </remarks>
<Runtime.CompilerServices.Extension()>
Public Function ToByte(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer) As Byte
    If offset < 0 OrElse offset >= source.Count() Then
        Throw New ArgumentException(MLString.ml_string(226, "Offset and length were out of bounds for the array or count is greater than the number of elements from index to the end of the source collection"))
    End If

    Return source.ElementAtOrDefault(offset)
End Function

''' <summary>
''' Returns the SByte from the source collection starting at the specified <paramref name="offset"/>
''' using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements to get value from.</param>
''' <param name="offset">The index to the element to include in the value.</param>
''' <returns>ASByte from the source collection at the specified <paramref name="offset"/>.</returns>
''' <exception cref="System.ArgumentException">If the <paramref name="offset"/> is out of range of the source collection.</exception>
''' <remarks>
''' Every call to this extension MUST enumerate the source collection from the start until the
''' offset of the element describes the range used for convertion.
''' Therefore, this extension is best used with very small collections.
''' </remarks>
<CLSCompliant(False), Runtime.CompilerServices.Extension()>
Public Function ToSByte(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer) As SByte
    If offset < 0 OrElse offset >= source.Count() Then
        Throw New ArgumentException(MLString.ml_string(226, "Offset and length were out of bounds for the array or count is greater than the number of elements from index to the end of the source collection"))
    End If

    Dim input As Byte

    input = source.ElementAtOrDefault(offset)

    Return CSByte(If((input < 128), input, input - 256))
End Function

''' <summary>
''' Converts the elements of the specified <paramref name="source"/> into a two-byte 
''' signed integer using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements.</param>
''' <param name="offset">The starting offset of the range to convert.</param>
''' <param name="isLittleEndian">
''' <see langword="true"/> if Littlesendian format is needed; <see langword="false"/> otherwise.
''' </param>
''' <returns>
''' A Short value converted from the two bytes at the specified starting offset.
''' </returns>
''' <remarks>
''' If these elements are expected to be in Littlesendian order, the function is very fast.  However,
''' if these elements are expected to be in Bigsendian order, meaning the two bytes expected
''' in the opposite byte order to host's byte order, the elements need to rearranged before
''' converting.  The re-arrangement is where the performance hit on this function is.
''' </remarks>
<Runtime.CompilerServices.Extension()>
Public Function ToInt16(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer, Optional ByVal isLittleEndian As Boolean = True) As Short
    If isLittleEndian Then
        Return BitConverter.ToInt16(GetRange(source, offset, 2).ToArray(), 0)
    Else
        Return BitConverter.ToInt16(GetRange(source, offset, 2).Reverse().ToArray(), 0)
    End If
End Function

''' <summary>
''' Converts the elements of the specified <paramref name="source"/> into a two-byte 
''' unsigned integer using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements.</param>
''' <param name="offset">The starting offset of the range to convert.</param>
''' <param name="isLittleEndian">
''' <see langword="true"/> if Littlesendian format is needed; <see langword="false"/> otherwise.
''' </param>
''' <returns>
''' A UShort value converted from the two bytes at the specified starting offset.
''' </returns>
''' <remarks>
''' If these elements are expected to be in Littlesendian order, the function is very fast.  However,
''' if these elements are expected to be in Bigsendian order, meaning the two bytes expected
''' in the opposite byte order to host's byte order, the elements need to rearranged before
''' converting.  The re-arrangement is where the performance hit on this function is.
''' </remarks>
<CLSCompliant(False), Runtime.CompilerServices.Extension()>
Public Function ToUInt16(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer, Optional ByVal isLittleEndian As Boolean = True) As UShort
    If isLittleEndian Then
        Return BitConverter.ToUInt16(GetRange(source, offset, 2).ToArray(), 0)
    Else
        Return BitConverter.ToUInt16(GetRange(source, offset, 2).Reverse().ToArray(), 0)
    End If
End Function

''' <summary>
''' Converts the elements of the specified <paramref name="source"/> into a four-byte 
''' signed integer using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements.</param>
''' <param name="offset">The starting offset of the range to convert.</param>
''' <param name="isLittleEndian">
''' <see langword="true"/> if Littlesendian format is needed; <see langword="false"/> otherwise.
''' </param>
''' <returns>
''' A Integer value converted from the four bytes at the specified starting offset.
''' </returns>
''' <remarks>
''' If these elements are expected to be in Littlesendian order, the function is very fast.  However,
''' if these elements are expected to be in Bigsendian order, meaning the four bytes expected
''' in the opposite byte order to host's byte order, the elements need to rearranged before
''' converting.  The re-arrangement is where the performance hit on this function is.
''' </remarks>
<Runtime.CompilerServices.Extension()>
Public Function ToInt32(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer, Optional ByVal isLittleEndian As Boolean = True) As Integer
    If isLittleEndian Then
        Return BitConverter.ToInt32(GetRange(source, offset, 4).ToArray(), 0)
    Else
        Return BitConverter.ToInt32(GetRange(source, offset, 4).Reverse().ToArray(), 0)
    End If
End Function

''' <summary>
''' Converts the elements of the specified <paramref name="source"/> into a four-byte 
''' unsigned integer using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements.</param>
''' <param name="offset">The starting offset of the range to convert.</param>
''' <param name="isLittleEndian">
''' <see langword="true"/> if Littlesendian format is needed; <see langword="false"/> otherwise.
''' </param>
''' <returns>
''' A UInteger value converted from the four bytes at the specified starting offset.
''' </returns>
''' <remarks>
''' If these elements are expected to be in Littlesendian order, the function is very fast.  However,
''' if these elements are expected to be in Bigsendian order, meaning the four bytes expected
''' in the opposite byte order to host's byte order, the elements need to rearranged before
''' converting.  The re-arrangement is where the performance hit on this function is.
''' </remarks>
<CLSCompliant(False), Runtime.CompilerServices.Extension()>
Public Function ToUInt32(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer, Optional ByVal isLittleEndian As Boolean = True) As UInteger
    If isLittleEndian Then
        Return BitConverter.ToUInt32(GetRange(source, offset, 4).ToArray(), 0)
    Else
        Return BitConverter.ToUInt32(GetRange(source, offset, 4).Reverse().ToArray(), 0)
    End If
End Function

''' <summary>
''' Converts the elements of the specified <paramref name="source"/> into a four-byte 
''' single-precision floating point number using fast forward approach.
''' </summary>
''' <param name="source">The collection of elements.</param>
''' <param name="offset">The starting offset of the range to convert.</param>
''' <param name="isLittleEndian">
''' <see langword="true"/> if Littlesendian format is needed; <see langword="false"/> otherwise.
''' </param>
''' <returns>
''' A single-precision floating point number converted from the four bytes at the specified number.
''' </returns>
''' <remarks>
''' If these elements are expected to be in Littlesendian order, the function is very fast.  However,
''' if these elements are expected to be in Bigsendian order, meaning the four bytes expected
''' in the opposite byte order to host's byte order, the elements need to rearranged before
''' converting.  The re-arrangement is where the performance hit on this function is.
''' </remarks>
<Runtime.CompilerServices.Extension()>
Public Function ToSingle(ByVal source As IEnumerable(Of Byte), ByVal offset As Integer, Optional ByVal isLittleEndian As Boolean = True) As Single
    If isLittleEndian Then
        Return BitConverter.ToSingle(GetRange(source, offset, 4).ToArray(), 0)
    Else
        Return BitConverter.ToSingle(GetRange(source, offset, 4).Reverse().ToArray(), 0)
    End If
End Function

#End Region

End Module
