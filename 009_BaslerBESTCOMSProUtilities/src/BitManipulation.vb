''' <summary>
''' Configured for bit manipulation
''' </summary>
Public Class BitManipulation
    '****************
    '  Properties  *
    '****************

    Private _target As Int32
    ''' <summary>
    ''' Every method below reads and overwrites Target and returns its new value.
    ''' </summary>
    Public Property Target() As Int32
        Get
            Return _target
        End Get
        Set(ByVal value As Int32)
            _target = value
        End Set
    End Property


    '***************
    '  Functions  *
    '***************

    ''' <summary>
    ''' Clears the bit to 0.
    ''' </summary>
    ''' <param name="MyBit"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 0101 has no effect on 0000, assuming bit set to zero is "clearing"
    ''' 0101 clears 0100 to 0 in first place.
    ''' </remarks>
    Public Function ClearBit(ByVal MyBit As Int32) As Int32
        ' MyBit is the zero-based bit position, e.g. 3 gives the mask 8. Only positions 0 to 30
        ' are usable: 31 gives 2147483648, which CInt cannot hold, so it throws OverflowException.
        ' The same holds in each method below.
        Dim Bit As Int32 = CInt(Math.Pow(2, MyBit))

        ' For example, clearing bit 2 of 0111 gives 0011.
        _target = _target And Not Bit
        Return _target
    End Function


    ''' <summary>
    ''' Ex 0100 = True (Bit is set)
    ''' Ex 0100 = False (Bit is not set)
    ''' </summary>
    ''' <param name="MyBit"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 0110 examines 0101 bit 4 is True, bit 1 is false
    ''' </remarks>
    Public Function ExamineBit(ByVal MyBit As Int32) As Boolean
        Dim Bit As Int32 = CInt(Math.Pow(2, MyBit))
        Return (_target And Bit) > 0
    End Function

    ''' <summary>
    ''' Ex 0100 = Sets bit to one
    ''' </summary>
    ''' <param name="MyBit"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' '0111 sets 0101 bit 3 to true.
    ''' </remarks>
    Public Function SetBit(ByVal MyBit As Int32) As Int32
        Dim Bit As Int32 = CInt(Math.Pow(2, MyBit))
        ' Or has no effect if bit is set, and sets bit to 1 if not set.
        _target = _target Or Bit
        Return _target
    End Function


    ''' <summary>
    ''' Ex 0100 = True if set to 1, False if set to 0
    ''' </summary>
    ''' <param name="MyBit"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 0010 toggles bit 1 of 0101 to 1  
    ''' 0101 toggles bit 1 of 0111 to 0
    ''' </remarks>
    Public Function ToggleBit(ByVal MyBit As Int32) As Int32
        Dim Bit As Int32 = CInt(Math.Pow(2, MyBit))
        ' Xor sets bit to opposite of its first state
        _target = _target Xor Bit
        Return _target
    End Function
End Class
