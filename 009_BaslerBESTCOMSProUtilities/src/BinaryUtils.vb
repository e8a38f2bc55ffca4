''' <summary>
''' Helper class to provide functions with dealing
''' with binary data.  This class contains only
''' shared (static) functions.
''' </summary>
Public NotInheritable Class BinaryUtils
    ''' <summary>
    ''' The private constructor keeps the class from being instantiated; every member is Shared.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Tells the bit helpers where bit 0 of each byte sits. With Bit0LocationOnLeft, bit 0 is the
    ''' most significant bit of byte 0 (mask &amp;H80). With Bit0LocationOnRight, it is the least
    ''' significant bit (mask &amp;H01).
    ''' </summary>
    Public Enum BitOrderingEnum
        Bit0LocationOnLeft  'BitOrdering is backwards (bit 0 on left, bit 7 on right).
        Bit0LocationOnRight 'BitOrdering is normal (bit 0 on right, bit 7 on left).
    End Enum

    ''' <summary>
    ''' Converts a byte array to a string of hexidecimal bytes.
    ''' For example, a byte array of {21, 130, 4} would be converted
    ''' to "158204"
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ByteArrayToHex(ByVal bytes() As Byte, _
                                          Optional ByVal withHyphens As Boolean = False) As String
        Dim results As String = String.Empty

        'Make sure there is actually data passed in:
        If bytes Is Nothing OrElse bytes.Length <= 0 Then
            ' Nothing and an empty array both give "00", so the result cannot tell an empty input
            ' from a single zero byte.
            Return "00"
        Else
            ' BitConverter writes uppercase pairs joined by hyphens. For example, {21, 130, 4}
            ' gives "15-82-04", which becomes "158204" once the hyphens are removed.
            results = BitConverter.ToString(bytes)
            If withHyphens = False Then results = results.Replace("-", String.Empty)
            Return results
        End If
    End Function

    ''' <summary>
    ''' Converts a single byte to hex (i.e. "C2")
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ByteToHex(ByVal value As Byte) As String
        Dim results As String = String.Empty
        ' X2 always gives two uppercase digits, e.g. 7 gives "07" and 194 gives "C2".
        Return value.ToString("X2")
    End Function

    ''' <summary>
    ''' Converts a single signed byte to hex (i.e. "C2")
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SByteToHex(ByVal value As SByte) As String
        Dim results As String = String.Empty
        ' Negative values are written in two's complement over one byte, e.g. -62 gives "C2" and
        ' -1 gives "FF".
        Return value.ToString("X2")
    End Function

    ''' <summary>
    ''' Converts a string to a hexidecimal string.  For example, "A" would be
    ''' converted to "41". This is a naive implementation that does not report errors 
    ''' and simply does a straight conversion of ASCII to hex.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StringToHex(ByVal value As String) As String
        Return BitConverter.ToString(AsciiToByteArray(value)).Replace("-", String.Empty)
    End Function

    ''' <summary>
    ''' Converts a single (4 byte) floating point number to a byte array.
    ''' </summary>
    ''' <param name="value">Float to convert</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SingleToByteArray(ByVal value As Single) As Byte()
        Return SingleToByteArray(value, False)
    End Function

    ''' <summary>
    ''' Converts a single (4 byte) floating point number to a byte array.
    ''' </summary>
    ''' <param name="value">Float to convert</param>
    ''' <param name="reverseByteOrder">If True, the resulting array is reversed</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SingleToByteArray(ByVal value As Single, _
                                             Optional ByVal reverseByteOrder As Boolean = False) As Byte()
        ' BitConverter uses the machine's byte order. On a little-endian machine 1.0 gives 00 00
        ' 80 3F, and reversing gives the big-endian 3F 80 00 00.
        Dim results() As Byte = BitConverter.GetBytes(value)
        If reverseByteOrder = True Then Array.Reverse(results)
        Return results
    End Function

    Public Shared Function DoubleToByteArray(ByVal value As Double) As Byte()
        ' There is no reversal option here; the 8 bytes are always in machine order.
        Return BitConverter.GetBytes(value)
    End Function

    Public Shared Function Int32ToByteArray(ByVal value As Int32, _
                                            Optional ByVal reverseByteOrder As Boolean = False) As Byte()
        ' On a little-endian machine 258 gives 02 01 00 00, or 00 00 01 02 when reversed. The
        ' Int64, UInt32, Int16 and UInt16 versions below follow the same rule with 8, 4, 2 and 2
        ' bytes.
        Dim results() As Byte = BitConverter.GetBytes(value)
        If reverseByteOrder = True Then Array.Reverse(results)
        Return results
    End Function

    Public Shared Function Int64ToByteArray(ByVal value As Int64, _
                                            Optional ByVal reverseByteOrder As Boolean = False) As Byte()
        Dim results() As Byte = BitConverter.GetBytes(value)
        If reverseByteOrder = True Then Array.Reverse(results)
        Return results
    End Function

    Public Shared Function UInt32ToByteArray(ByVal value As UInt32, _
                                             Optional ByVal reverseByteOrder As Boolean = False) As Byte()
        Dim results() As Byte = BitConverter.GetBytes(value)
        If reverseByteOrder = True Then Array.Reverse(results)
        Return results
    End Function

    Public Shared Function Int16ToByteArray(ByVal value As Int16, _
                                            Optional ByVal reverseByteOrder As Boolean = False) As Byte()
        Dim results() As Byte = BitConverter.GetBytes(value)
        If reverseByteOrder = True Then Array.Reverse(results)
        Return results
    End Function

    Public Shared Function UInt16ToByteArray(ByVal value As UInt16, _
                                             Optional ByVal reverseByteOrder As Boolean = False) As Byte()
        Dim results() As Byte = BitConverter.GetBytes(value)
        If reverseByteOrder = True Then Array.Reverse(results)
        Return results
    End Function

    Public Shared Function AsciiToByteArray(ByVal value As String) As Byte()
        ' Encodes as UTF-8. ASCII characters give one byte each and other characters take two to
        ' four bytes, so the byte count can exceed the string length.
        Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        Return encoding.GetBytes(value)
    End Function

    ''' <summary>
    ''' Converts a hex string to a byte array
    ''' </summary>
    ''' <param name="hexValue">String containing hex characters</param>
    ''' <param name="discarded">Number of hex characters that were discarded due to invalid hex.</param>
    ''' <returns></returns>
    ''' <remarks>Characters that are not valid hex characters (a-f, A-F, 0-9) are discarded.</remarks>
    Public Shared Function HexToByteArray(ByVal hexValue As String, ByRef discarded As Integer) As Byte()
        'Specify a zero length array as the default - we never return a Nothing array
        Dim working() As Byte = {}
        Dim hexChars() As Char
        Dim i As Integer
        Dim c As Char
        Dim hexString As String
        Dim byteString As String
        Dim charCount As Integer

        ' Reset on every call, so the count only covers this input.
        discarded = 0

        Try
            'Create an array of chars based upon the input string
            hexChars = hexValue.ToCharArray

            'Create the (temp) string to hold the hex characters
            hexString = String.Empty

            For i = 0 To hexChars.Length - 1
                'Iterate through the input string passing each char to IsHexDigit.
                'All valid hex characters will be added to the (temp) hexString.
                c = hexChars(i)
                ' For example, "1G2-3" keeps "123" and counts G and - as discarded.
                If IsHexDigit(c) Then
                    hexString = hexString & c
                Else
                    discarded = discarded + 1
                End If
            Next

            'There must be an even number of hex characters in the output string.
            'This is because *2* hex characters represent *1* byte 
            'If there is an odd number of hex characters in the hex string,
            'drop the last character
            If (hexString.Length Mod 2) <> 0 Then
                discarded = discarded + 1
                ' Continuing the example, the trailing "3" is dropped, discarded becomes 3 and the
                ' result is the single byte &H12. The last digit is dropped, not the first.
                hexString = hexString.Substring(0, hexString.Length - 1)
            End If

            'Now that the hex string is put together, resize the output array
            ReDim working(CInt(hexString.Length / 2) - 1)

            'Now that we have a string of pure hex characters, go through
            'the conversion.
            byteString = String.Empty
            charCount = 0
            ' If no complete pair is left, the array has length zero, this loop does not run and
            ' an empty array is returned.
            For i = 0 To working.Length - 1
                'Get a 2-character substring to convert to a byte
                byteString = hexString.Substring(charCount, 1) & hexString.Substring(charCount + 1, 1)

                ' Only pairs that passed IsHexDigit reach here, so this conversion cannot fail on
                ' format.
                working(i) = HexToByte(byteString)

                'Increment cound by 2 to get the nest pair of chars
                charCount = charCount + 2
            Next
        Catch ex As Exception
            ' A Nothing input fails at ToCharArray. The exception is logged and then rethrown with
            ' its original stack.
            EventUtils.AddExceptionToEventLog(ex, True)
            Throw
        End Try

        Return working
    End Function

    ''' <summary>
    ''' Determines if the passed character is a valid hex character
    ''' (a-f, A-F, 0-9).
    ''' </summary>
    ''' <param name="c"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsHexDigit(ByVal c As Char) As Boolean
        Dim results As Boolean
        Dim upperCharStartPos As Integer = Convert.ToInt32("A"c)
        Dim lowerCharStartPos As Integer = Convert.ToInt32("0"c)
        Dim currentCharPos As Integer

        'Make the input char upper-case
        c = Char.ToUpper(c)

        'Get the integer representation of the char
        currentCharPos = Convert.ToInt32(c)

        ' After ToUpper, the accepted codes are 65 to 70 ("A" to "F") and 48 to 57 ("0" to "9").
        ' Every other character is rejected.
        If currentCharPos >= upperCharStartPos And currentCharPos < upperCharStartPos + 6 Then
            'This is an upper case hex char
            results = True
        ElseIf currentCharPos >= lowerCharStartPos And currentCharPos < lowerCharStartPos + 10 Then
            'This is a numeric hex char
            results = True
        Else
            'Not a hex char
            results = False
        End If

        Return results
    End Function

    ''' <summary>
    ''' Converts a string containing two hex characters to a byte
    ''' </summary>
    ''' <param name="hex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HexToByte(ByVal hex As String) As Byte
        ' Base-16 parsing accepts one or two digits in either case. More than two significant
        ' digits overflow a byte and throw OverflowException.
        Return Convert.ToByte(hex, 16)
    End Function

    ''' <summary>
    ''' Converts a string containing two hex characters to a signed byte
    ''' </summary>
    ''' <param name="hex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HexToSByte(ByVal hex As String) As SByte
        ' Values 80 to FF are read as two's complement, e.g. "C2" gives -62 and "FF" gives -1.
        Return System.Convert.ToSByte(hex, 16)
    End Function

    ''' <summary>
    ''' Converts a byte array of UTF8 bytes to a string.
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ByteArrayToAscii(ByVal bytes() As Byte) As String
        Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        ' Decodes UTF-8. Byte sequences that are not valid UTF-8 come back as the replacement
        ' character U+FFFD rather than as an error.
        Return encoding.GetString(bytes)
    End Function

    Public Shared Function ByteArrayToInt32(ByVal bytes() As Byte) As Int32
        ' Reads the first 4 bytes in machine order and ignores any beyond them; fewer than 4 bytes
        ' throws ArgumentException. The other readers below do the same with their own type
        ' widths.
        Return BitConverter.ToInt32(bytes, 0)
    End Function

    Public Shared Function ByteArrayToInt64(ByVal bytes() As Byte) As Int64
        Return BitConverter.ToInt64(bytes, 0)
    End Function

    Public Shared Function ByteArrayToUInt32(ByVal bytes() As Byte) As UInt32
        Return BitConverter.ToUInt32(bytes, 0)
    End Function

    Public Shared Function ByteArrayToInt16(ByVal bytes() As Byte) As Int16
        Return BitConverter.ToInt16(bytes, 0)
    End Function

    Public Shared Function ByteArrayToUInt16(ByVal bytes() As Byte) As UInt16
        Return BitConverter.ToUInt16(bytes, 0)
    End Function

    Public Shared Function ByteArrayToSingle(ByVal bytes() As Byte) As Single
        Return BitConverter.ToSingle(bytes, 0)
    End Function

    ''' <summary>
    ''' Converts a byte array containing a double to a double.
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ByteArrayToDouble(ByVal bytes() As Byte) As Double
        Return BitConverter.ToDouble(bytes, 0)
    End Function

    ''' <summary>
    ''' Converts a hex string to a binary string
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function HexToBinary(ByVal value As String) As String
        Dim hexCharCount As Integer
        Dim hexIndex As Integer
        Dim bin As String
        Dim results As String
        Dim remainder As Integer

        Try
            'Each pair of hex values represents a byte.  Therefore, the 
            'input string must have a length divisible by two.
            If (value.Length Mod 2) > 0 Then
                ' An odd-length input gives an empty string instead of an exception.
                Return String.Empty
            Else
                'Get the number of hex "digits"
                hexCharCount = CInt(value.Length / 2)

                results = String.Empty
                ' Each pair becomes 8 binary digits, e.g. "0A1F" gives "0000101000011111". A pair
                ' that is not valid hex makes Byte.Parse throw FormatException, which is logged
                ' and rethrown.
                For hexIndex = 0 To hexCharCount - 1
                    'Convert the specified hex character to binary
                    bin = Convert.ToString(Byte.Parse(value.Substring(hexIndex * 2, 2),
                                                        Globalization.NumberStyles.HexNumber), 2)

                    'The length of a valid binary number MUST be 8
                    If bin.Length < 8 Then
                        'Pad any leading zeros that were stripped-off the .Net 
                        'conversion routine.
                        For remainder = 1 To 8 - bin.Length
                            ' Base-2 conversion drops leading zeros, e.g. &H0A gives "1010", which
                            ' is padded here to "00001010".
                            bin = "0" & bin
                        Next
                    End If

                    results = results & bin
                Next

                Return results
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Return an int64 from a binary string
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function BinaryToInt64(ByVal value As String) As Int64
        ' Accepts up to 64 binary digits. Sixty-four digits starting with 1 give a negative number
        ' in two's complement.
        Return Convert.ToInt64(value, 2)
    End Function

    Public Shared Function HexToInt32(ByVal value As String) As Int32
        ' Eight digits with the top bit set give a negative number, e.g. "FFFFFFFF" gives -1. More
        ' than eight significant digits throw OverflowException.
        Return Convert.ToInt32(value, 16)
    End Function

    ''' <summary>
    ''' Retuns True if thesystem is utilizing Little Endian
    ''' byte ordering (i.e. 32-bit values are displays as
    ''' AA AA AA BB, 16-bit values as AA AA and 64-bit values
    ''' as AA AA AA AA AA AA AA AA).
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SystemIsLittleEndian() As Boolean
        ' Reports the byte order of the running machine, which is the order that every
        ' BitConverter call in this class produces and expects.
        If BitConverter.IsLittleEndian Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True if the end of the specified array contains the 
    ''' specified bytes.  For example of <paramref name="source"/> has
    ''' a value AE 12 A7 FE and <paramref name="data"/> has A7 FE, the
    ''' result would be True since the last two bytes of <paramref name="source"/>
    ''' are A7 FE.  If <paramref name="source"/> contained a value of AE 12 FA FE,
    ''' the result would be False.
    ''' </summary>
    ''' <param name="source">The array that may contain the specified data.</param>
    ''' <param name="data">Contains the data to look for at the end of the specified
    ''' array.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ByteArrayEndsWithData(ByVal source() As Byte, ByVal data() As Byte) As Boolean
        Dim bytesToCompare() As Byte
        Dim sourceLength As Integer
        Dim dataLength As Integer

        'Default to found
        Dim results As Boolean = True

        'Find out how long is the source and data
        'Remember - array.length gives the number of items, not the
        'upper bound. For example, if the array contains 1 through 5
        'then .length would be 5. If the array is empty, the count
        'would be zero while the upper bound would be -1.
        sourceLength = source.Length
        ' If either array is Nothing, these Length reads throw NullReferenceException.
        dataLength = data.Length

        'The source array can only contain the data IF it is longer than
        'or equal to the data.
        If sourceLength >= dataLength Then

            'Create an array to hold the end of the source array.
            'Remember an array from 0 to dataLength-1 can hold
            'dataLength number of items.
            ReDim bytesToCompare(dataLength - 1)

            'Copy the end of the source array to the bytesToCompare array
            Array.Copy(sourceArray:=source, sourceIndex:=sourceLength - dataLength, _
                       destinationArray:=bytesToCompare, destinationIndex:=0, length:=dataLength)


            'Do the compare
            For index As Integer = 0 To dataLength - 1
                ' An empty data array makes this loop run zero times, so the result is True for
                ' any source that is not Nothing.
                If bytesToCompare(index) <> data(index) Then
                    'Not the same - can simply exit this routine
                    results = False
                    Exit For
                End If
            Next
        Else
            'The source array cannot possibly contain this data since the
            'source array is shorter than the data
            results = False
        End If


        Return results
    End Function

    ''' <summary>
    ''' Removes the specified data from the end of the source array.
    ''' </summary>
    ''' <param name="source">Array to be modified.</param>
    ''' <param name="dataToRemove">Discreet data to remove from back of <paramref name="source"/></param>
    ''' <remarks>The array is passed by reference and is directly modified.</remarks>
    Public Shared Sub RemoveDataFromEndOfByteArray(ByRef source() As Byte, ByVal dataToRemove() As Byte)
        ' Removes the last dataToRemove.Length bytes. Only the length of dataToRemove is used; its
        ' contents are not compared with the end of source.
        Dim newBuffer() As Byte
        Dim sourceLength As Integer
        Dim dataLength As Integer

        'Find out how long is the source and data
        'Remember - array.length gives the number of items, not the
        'upper bound. For example, if the array contains 1 through 5
        'then .length would be 5. If the array is empty, the count
        'would be zero while the upper bound would be -1.
        sourceLength = source.Length
        ' If source is shorter than dataToRemove, source is left unchanged. Equal lengths leave an
        ' empty array.
        dataLength = dataToRemove.Length

        'The source array can only contain the data IF it is longer than
        'or equal to the data.
        If sourceLength >= dataLength Then

            'Create an array to hold the data that will remain in the
            'buffer (without the data to remove).
            ReDim newBuffer(sourceLength - dataLength - 1)

            'Copy the start of the source array to the new buffer
            Array.Copy(sourceArray:=source, sourceIndex:=0, _
                       destinationArray:=newBuffer, destinationIndex:=0, _
                       length:=newBuffer.Length)

            'Return the results
            source = newBuffer
        End If
    End Sub

    ''' <summary>
    ''' This Methods returns the modified input byteArray with the data toggled in the specified bit number
    ''' </summary>
    ''' <param name="byteArray"></param>
    ''' <param name="bitNumber">The bit to operate on</param>
    ''' <param name="bitOrder"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToggleBitInByteArray(ByVal byteArray() As Byte, ByVal bitNumber As Integer, ByVal bitOrder As BitOrderingEnum) As Byte()
        ' The array is changed in place and the same reference is returned, so the caller's array
        ' also holds the change. A bitNumber past the end throws IndexOutOfRangeException.
        Dim elementNumber As Integer
        Dim elementBitNumber As Integer
        Dim checkBit As Integer
        '   Separate the incoming bit into two parts; the desired element and desired bit number in that element
        elementNumber = bitNumber \ 8
        elementBitNumber = bitNumber Mod 8

        ' With Bit0LocationOnLeft, bit 42 gives element 5 and bit 7 - 2 = 5, so the mask is &H20.
        If bitOrder = BitOrderingEnum.Bit0LocationOnLeft Then

            '   Adjust element Bit Number to compensate for right to left indexing vs. left to right
            elementBitNumber = 7 - elementBitNumber
        End If

        '   Use the elementBitNumber as exponent for check bit such that the resulting checkBit has the bit we wish to set
        checkBit = CByte(1 << elementBitNumber)
        '  shift 1 to the left by elementBitNumber, this sets bit to true

        '  Now set the specified bit to the appropriate value 
        ' Before, the byte would be [********], and the bit to change is marked with a # the new byte would be [***#****] Where an ! represents the opposite value before < Using Toggle> then [***!****]
        byteArray(elementNumber) = CByte(byteArray(elementNumber) Xor checkBit)

        '======================================================================
        '
        ' So given a byteArray = 
        ' |-Element 0-|~|-Element 1-|~|-Element 2-|~|-Element 3-|~|-Element 4-|~|-Element 5-|~|-Element 6-|~|-Element 7-|
        ' [********] ~ [********] ~ [********] ~ [********] ~ [********] ~ [********] ~ [********] ~ [********]
        ' and say we wanted to change the value of bit 42, we would call this method as ToggleBitInByteArray(byteArray(), 42, Bit0LocationOnRight)
        ' elementNumber = 42\8 = 5
        ' elementBitNumber = 42Mod8 = 2
        ' bitOrder <> BitOrderingEnum.Bit0LocationOnLeft
        '    we want:  |-Element 5-|
        '              [*****#**]
        ' checkBit = 1 << 2 = Binary 100 = Decimal 4 
        '    [*****W**] Xor [00000100] = [*****S**]
        'Where W is the current value, and S is the resulting value
        '
        Return byteArray
    End Function

    ''' <summary>
    ''' This Methods returns the modified input byteArray with the bit set to the given state
    ''' </summary>
    ''' <param name="byteArray">The byte array to alter</param>
    ''' <param name="bitNumber">The desired bit to change</param>
    ''' <param name="state">The desired state of the bit</param>
    ''' <param name="bitOrder">The Ordering of the bits</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetBitInByteArray(ByVal byteArray() As Byte, ByVal bitNumber As Integer, ByVal state As Boolean, ByVal bitOrder As BitOrderingEnum) As Byte()
        ' As with the toggle, the caller's array is changed in place and then returned.
        Dim elementNumber As Integer
        Dim elementBitNumber As Integer

        '   Separate the incoming bit into two parts; the desired element and desired bit number in that element
        elementNumber = bitNumber \ 8
        ' With Bit0LocationOnLeft and state True, bit 0 gives element 0 and mask 2^7 = 128, which
        ' sets the most significant bit of the first byte.
        elementBitNumber = bitNumber Mod 8

        ' We can now use elementBitNumber as an exponent to determine which bit we
        ' will be setting in this byte in element 'elementNumber'

        If state Then
            ' True, we want to turn ON the bit
            If bitOrder = BitOrderingEnum.Bit0LocationOnLeft Then
                '   Adjust elementBitNumber to compensate for right to left indexing vs. left to right
                elementBitNumber = 7 - elementBitNumber
            End If

            '   Now that the specified bit number is figured out the state can be set
            byteArray(elementNumber) = byteArray(elementNumber) Or CByte(Math.Pow(2, elementBitNumber))

        Else    'state = False

            'Notice that the Math.Pow(2, elementbitnumber) will yield the decimal equivalent of
            ' the desired bit to set to false then when ANDed with the current byte value,
            ' taken to the 'not' will girauntee that the desired bit will always be
            ' set to a false value regardless of the bit's original value.

            If bitOrder = BitOrderingEnum.Bit0LocationOnLeft Then
                '   Adjust element Bit Number to compensate for right to left indexing vs. left to right
                elementBitNumber = 7 - elementBitNumber
            End If

            '   Now that the specified bit number is figured out the state can be set
            byteArray(elementNumber) = byteArray(elementNumber) And Not CByte(Math.Pow(2, elementBitNumber))

        End If
        '======================================================================
        '
        ' So given a byteArray = 
        ' |-Element 0-|~|-Element 1-|~|-Element 2-|~|-Element 3-|~|-Element 4-|~|-Element 5-|~|-Element 6-|~|-Element 7-|
        ' [********] ~ [********] ~ [********] ~ [********] ~ [********] ~ [********] ~ [********] ~ [********]
        ' and say we wanted to change the value of bit 42, we would call this method as SetBitInByteArray(byteArray(), 42, False, Bit0LocationOnRight)
        ' Where w is the current value, and s is the resulting value
        '
        ' elementNumber = 42\8 = 5
        ' elementBitNumber = 42Mod8 = 2
        ' state = False
        '     bitOrder <> BitOrderingEnum.Bit0LocationOnLeft
        '        we want:  |-Element 5-|
        '                  [*****s**]
        ' To set the state to FALSE, we need to clear the bit to achieve that.
        '   bit = Math.Pow(2,elementBitNumber) 
        '       = Math.Pow(2,2)
        '       = 4 = Binary 100
        ' Not bit = Only false in the third place, true everywhere else 
        '       = Not 100 = 11111011
        ' Element = [*****w**] And [11111011] = [*****s**]
        '
        Return byteArray
    End Function

    ''' <summary>
    ''' Creates a hex dump of the specified bytes.  In a hex dump, the offset of the row
    ''' is followed by the hex values of the bytes.  Here is an example:
    ''' 0000:  20 41 30 31 31 38 35 20 33 2F 33 2F 30 36 2D 32
    ''' 0010:  31 37 38 56 53 54 30 30 42 30 31 31 38 35 30 30
    ''' 0020:  43 2D 32 38 31 54 30 35 31 30 35 31 30 30 30 30
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HexDump(ByVal bytes As IList(Of Byte)) As String
        'Determine the number of rows of data to display
        Dim rows As Integer = Convert.ToInt32(System.Math.Ceiling(bytes.Count / 16))
        ' The row count is the byte count divided by 16 and rounded up, so 33 bytes give 3 rows
        ' and the last row holds one byte; an empty list gives an empty string. Offsets are row *
        ' 16 in hex padded to four digits, e.g. row 2 is "0020". Past &HFFFF they grow wider
        ' rather than being cut.
        Dim dataIndex As Integer = 0
        Dim hexDumpOutput As New System.Text.StringBuilder

        'Add each row to the output
        For rowNumber As Integer = 0 To rows - 1
            'Add the row tag
            hexDumpOutput.Append(String.Format("{0}:  ", (rowNumber * 16).ToString("X").PadLeft(4, Convert.ToChar("0"))))

            'Fill this row with up to 16 bytes.
            For rowPosition As Integer = 0 To 15
                If dataIndex >= bytes.Count Then Exit For
                ' Every byte is followed by a space, so each line ends with a trailing space
                ' before the line break.
                hexDumpOutput.Append(String.Format("{0} ", bytes(dataIndex).ToString("X").PadLeft(2, Convert.ToChar("0"))))
                dataIndex += 1
            Next
            'Start a new row
            hexDumpOutput.AppendLine()
        Next

        Return hexDumpOutput.ToString
    End Function

    ''' <summary>
    ''' Creates a hex dump of the specified bytes.  In a hex dump, the offset of the row
    ''' is followed by the hex values of the bytes.  Here is an example:
    ''' 0000:  20 41 30 31 31 38 35 20 33 2F 33 2F 30 36 2D 32
    ''' 0010:  31 37 38 56 53 54 30 30 42 30 31 31 38 35 30 30
    ''' 0020:  43 2D 32 38 31 54 30 35 31 30 35 31 30 30 30 30
    ''' </summary>
    ''' <param name="bytes"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function HexDump(ByVal bytes() As Byte) As String
        'Determine the number of rows of data to display
        Dim rows As Integer = Convert.ToInt32(System.Math.Ceiling(bytes.Length / 16))
        ' Same layout as the IList overload. A Nothing array throws at the Length read above.
        Dim dataIndex As Integer = 0
        Dim hexDumpOutput As New System.Text.StringBuilder

        'Add each row to the output
        For rowNumber As Integer = 0 To rows - 1
            'Add the row tag
            hexDumpOutput.Append(String.Format("{0}:  ", (rowNumber * 16).ToString("X").PadLeft(4, Convert.ToChar("0"))))

            'Fill this row with up to 16 bytes.
            For rowPosition As Integer = 0 To 15
                If dataIndex >= bytes.Length Then Exit For
                hexDumpOutput.Append(String.Format("{0} ", bytes(dataIndex).ToString("X").PadLeft(2, Convert.ToChar("0"))))
                dataIndex += 1
            Next
            'Start a new row
            hexDumpOutput.AppendLine()
        Next

        Return hexDumpOutput.ToString
    End Function

    ''' <summary>
    ''' Appends additional data to the end of an existing byte array.
    ''' </summary>
    ''' <param name="data">Byte array to be appended</param>
    ''' <param name="buffer">Byte array to be appended to.</param>
    ''' <remarks>The buffer parameter is directly modified.</remarks>
    Public Shared Sub AppendDataToByteArray(ByVal data() As Byte, ByRef buffer() As Byte)
        ' A new array is always allocated and assigned to buffer, so other references to the old
        ' array keep the old contents. Nothing in either argument throws.
        Dim newBuffer() As Byte
        ReDim newBuffer(buffer.Length + data.Length - 1)
        'Don't attempt to add the old buffer IF it is empty.
        'If the buffer is empty but we attempt to add it to
        'a zero-length array, it causes an error.
        If buffer.Length > 0 Then
            Array.Copy(sourceArray:=buffer, sourceIndex:=0, _
                       destinationArray:=newBuffer, destinationIndex:=0, _
                       length:=buffer.Length)
        End If

        ' data is placed right after the old contents, e.g. {1, 2} plus {3} gives {1, 2, 3}.
        Array.Copy(sourceArray:=data, sourceIndex:=0, _
                   destinationArray:=newBuffer, destinationIndex:=buffer.Length, _
                   length:=data.Length)
        buffer = newBuffer
    End Sub

    Public Shared Function GetNewBuffer(ByVal oldBuffer() As Byte, ByVal newSize As Integer, _
                                        Optional ByVal srcIndex As Integer = 0, _
                                        Optional ByVal destIndex As Integer = 0) As Byte()
        Dim newBuffer() As Byte
        ReDim newBuffer(newSize - 1)
        ' Exactly newSize - destIndex elements are copied, so oldBuffer needs at least srcIndex +
        ' newSize - destIndex elements or Array.Copy throws ArgumentException. For example, a 10-byte buffer with
        ' newSize 4 and srcIndex 6 gives its last four bytes.
        Array.Copy(sourceArray:=oldBuffer, sourceIndex:=srcIndex, _
                   destinationArray:=newBuffer, destinationIndex:=destIndex, _
                   length:=newSize - destIndex)
        Return newBuffer
    End Function

    Public Shared Function GetNullBuffer() As Byte()
        'Use this routine whenever it is desired to return a zero length buffer.
        'It is advisable to never return a Nothing array from public methods.
        Dim nullBuffer() As Byte = {}
        ' A new empty array is returned on each call.
        Return nullBuffer
    End Function

    ''' <summary>
    ''' Examines the specified bit and returns a boolean value indicating the
    ''' state of that bit in the array.
    ''' </summary>
    ''' <param name="byteArray">Bytes to be examined</param>
    ''' <param name="bitNumber">Bit to be examined from byte array. If bit order is Bit0LocationOnLeft (normal Modbus), 
    ''' then the first bit is 0 (i.e. the most significant bit of the first byte). If the bit order is Bit0LocationOnRight
    ''' (normal binary, used by Siemens PLCs, Opto modules, etc.), then the first bit is 0 (i.e the least significant bit
    ''' of the first byte).</param>
    ''' <param name="bitOrder">Indicates bit ordering in the array. If Bit0LocationOnLeft (normal Modbus),
    ''' then bit 0 is the left-most bit of <paramref name="byteArray"/>, if Bit0LocationOnRight then bit 0 is
    ''' the right-most bit of <paramref name="byteArray"/>.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBitFromByteArray(ByVal byteArray() As Byte, ByVal bitNumber As Integer, _
                                        ByVal bitOrder As BitOrderingEnum) As Boolean
        Dim state As Integer = 0
        Dim elementNumber As Integer
        Dim elementBitNumber As Integer

        Try
            'Get the element number of the bit that will be examined
            'To illustrate how this works:  When the coil or discrete input is used by the program,
            'the first bit is referenced as zero.
            'Therefore, if the coil is zero, the low order bit is the right-most (least significant bit or
            'bit 0) of the first element. Therefore, 7 (zero-based) is the left-most bit of the first element.
            'This example also shows that if the bit is 7, the ElementID is 0 and the BitPosition is 7.
            'If the bit is 8, the ElementID is 1 and the BitPosition is 0. If the bit is 17, ElementID
            'is 2 and the bit position is 1.
            elementNumber = Math.DivRem(bitNumber, 8, elementBitNumber)

            ' For bit 17, the element is 2 and the remainder is 1. With Bit0LocationOnLeft the
            ' shift is 7 - 1 = 6 (mask &H40); with Bit0LocationOnRight it is 1 (mask &H02).
            If bitOrder = BitOrderingEnum.Bit0LocationOnLeft Then
                ' The bit order is left to right (0-7)
                state = (CInt(byteArray(elementNumber)) >> (7 - elementBitNumber)) And 1
            Else
                ' The bit order is right to left (7-0)
                state = (CInt(byteArray(elementNumber)) >> (elementBitNumber And &H7)) And 1
            End If

            'Examine the least significant bit of the shifted value to determine if the bit is
            '1 (true) or 0 (false)
            If state = 1 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Rethrows unchanged, so an out-of-range bitNumber surfaces as
            ' IndexOutOfRangeException.
            Throw
        End Try
    End Function

End Class
