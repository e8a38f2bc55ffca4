''' <summary>
''' Extensions to the bit manipulation methods.
''' </summary>
Public Module BitManipulationExtensions

    ''' <summary>
    ''' Rotates the bits within the <paramref name="value"/> to the left <paramref name="offset"/>
    ''' positions.  The bits rotated to to the "left" wrap around to the right of the value.
    ''' </summary>
    ''' <param name="value">The unsigned 16-bit value to rotate.</param>
    ''' <param name="count">
    ''' The number of bit positions to rotate the <paramref name="value"/>.  This value
    ''' must be in the range [0, 31].
    ''' </param>
    ''' <returns>
    ''' The unsigned 16-bit value that results from rotating the bits in the <paramref name="value"/> 
    ''' to the left <paramref name="offset"/> positions.
    ''' </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function RotateLeft(ByVal value As UInt16, ByVal count As UInt32) As UInt16
        Dim offset As Integer = CInt(count) Mod 16
        Return CUShort((value << offset And &HFFFF) Or (value >> (16 - offset) And &HFFFF))
    End Function

    ''' <summary>
    ''' Rotates the bits within the <paramref name="value"/> to the left <paramref name="offset"/>
    ''' positions.  The bits rotated to to the "left" wrap around to the right of the value.
    ''' </summary>
    ''' <param name="value">The unsigned 32-bit value to rotate.</param>
    ''' <param name="count">
    ''' The number of bit positions to rotate the <paramref name="value"/>.  This value
    ''' must be in the range [0, 31].
    ''' </param>
    ''' <returns>
    ''' The unsigned 32-bit value that results from rotating the bits in the <paramref name="value"/> 
    ''' to the left <paramref name="offset"/> positions.
    ''' </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function RotateLeft(ByVal value As UInt32, ByVal count As UInt32) As UInt32
        Dim offset As Integer = CInt(count) Mod 32
        Return (value << offset) Or (value >> (32 - offset))
    End Function

    ''' <summary>
    ''' Rotates the bits within the <paramref name="value"/> to the right <paramref name="offset"/>
    ''' positions.  The bits rotated to to the "right" wrap around to the left of the value.
    ''' </summary>
    ''' <param name="value">The unsigned 16-bit value to rotate.</param>
    ''' <param name="count">
    ''' The number of bit positions to rotate the <paramref name="value"/>.  This value
    ''' must be in the range [0, 31].
    ''' </param>
    ''' <returns>
    ''' The unsigned 16-bit value that results from rotating the bits in the <paramref name="value"/> 
    ''' to the right <paramref name="offset"/> positions.
    ''' </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function RotateRight(ByVal value As UInt16, ByVal count As UInt32) As UInt16
        Dim offset As Integer = CInt(count) Mod 16
        Return CUShort((value >> offset And &HFFFF) Or (value << (16 - offset) And &HFFFF))
    End Function

    ''' <summary>
    ''' Rotates the bits within the <paramref name="value"/> to the right <paramref name="offset"/>
    ''' positions.  The bits rotated to to the "right" wrap around to the left of the value.
    ''' </summary>
    ''' <param name="value">The unsigned 32-bit value to rotate.</param>
    ''' <param name="count">
    ''' The number of bit positions to rotate the <paramref name="value"/>.  This value
    ''' must be in the range [0, 31].
    ''' </param>
    ''' <returns>
    ''' The unsigned 32-bit value that results from rotating the bits in the <paramref name="value"/> 
    ''' to the right <paramref name="offset"/> positions.
    ''' </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function RotateRight(ByVal value As UInt32, ByVal count As UInt32) As UInt32
        Dim offset As Integer = CInt(count) Mod 32
        Return (value >> offset) Or (value << (32 - offset))
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 7.
    ''' </remarks>
    <CLSCompliant(False), Runtime.CompilerServices.Extension()>
    <Obsolete("This method is not CLS compliant.")>
    Public Function TestBit(ByVal operand As Byte, ByVal bitPosition As Integer) As Boolean
        Return TestBit(New Byte() {operand}, bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 7.
    ''' </remarks>
    <CLSCompliant(False), Runtime.CompilerServices.Extension()>
    <Obsolete("This method is not CLS compliant.")>
    Public Function TestBit(ByVal operand As SByte, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(CShort(operand)), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 15.
    ''' </remarks>
    <Runtime.CompilerServices.Extension()>
    Public Function TestBit(ByVal operand As Int16, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(operand), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 15.
    ''' </remarks>
    <CLSCompliant(False), Runtime.CompilerServices.Extension()>
    <Obsolete("This method is not CLS compliant.")>
    Public Function TestBit(ByVal operand As UInt16, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(operand), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 31.
    ''' </remarks>
    <Runtime.CompilerServices.Extension()>
    Public Function TestBit(ByVal operand As Int32, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(operand), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 31.
    ''' </remarks>
    <CLSCompliant(False), Runtime.CompilerServices.Extension()>
    <Obsolete("This method is not CLS compliant.")>
    Public Function TestBit(ByVal operand As UInt32, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(operand), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 63.
    ''' </remarks>
    <Runtime.CompilerServices.Extension()>
    Public Function TestBit(ByVal operand As Int64, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(operand), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the specified bit within the <paramref name="operand"/>.
    ''' </summary>
    ''' <param name="operand">The value to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="operand"/> it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="operand"/> is set, the bit position is 63.
    ''' </remarks>
    <CLSCompliant(False), Runtime.CompilerServices.Extension()>
    <Obsolete("This method is not CLS compliant.")>
    Public Function TestBit(ByVal operand As UInt64, ByVal bitPosition As Integer) As Boolean
        Return TestBit(BitConverter.GetBytes(operand), bitPosition)
    End Function

    ''' <summary>
    ''' Tests the value of the bit within the <paramref name="bytes"/>.
    ''' </summary>
    ''' <param name="bytes">The values to examine.</param>
    ''' <param name="bitPosition">The bit offset to examine.</param>
    ''' <returns><c>True</c> if the bit is set; otherwise, <c>false</c>.</returns>
    ''' <remarks>
    ''' The <paramref name="bitPosition"/> is zero-based.  To test if the least-significant bit is
    ''' set in <paramref name="bytes"/>[0] it's bit position is 0.  To test if the most-significant
    ''' bit in <paramref name="bytes"/>[<paramref name="bytes"/>.Length - 1] is set, the bit position 
    ''' is (<paramref name="bytes"/>.Length * 8) - 1.
    ''' </remarks>
    <Runtime.CompilerServices.Extension()>
    Private Function TestBit(ByVal bytes() As Byte, ByVal bitPosition As Integer) As Boolean
        If (bitPosition < 0) Then
            Return False
        End If

        Dim offset As Integer
        Dim index As Integer = Math.DivRem(bitPosition, 8, offset)

        If index > bytes.GetUpperBound(0) Then
            Return False
        End If

        Return CBool((bytes(index) >> offset) And 1)
    End Function

End Module
