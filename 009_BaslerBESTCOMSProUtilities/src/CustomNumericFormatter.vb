Imports System.Globalization

''' <summary>
''' Formats port values: "H" gives hexadecimal and "B" binary digits over the value's full width
''' (16 bits for Int16, 32 for Int32; a Single by the bits of its IEEE form); anything else gives
''' the plain number, in the invariant culture when IsInvariant is set.
''' </summary>
Public Class CustomNumericFormatter
    Implements IFormatProvider, ICustomFormatter

    Public Property IsInvariant As Boolean

    Public Function GetFormat(ByVal formatType As Type) As Object Implements IFormatProvider.GetFormat
        Return If(formatType Is GetType(ICustomFormatter), Me, Nothing)
    End Function

    Public Function Format(ByVal fmt As String, ByVal arg As Object, ByVal formatProvider As IFormatProvider) As String Implements ICustomFormatter.Format
        Dim culture As CultureInfo = If(IsInvariant, CultureInfo.InvariantCulture, CultureInfo.CurrentCulture)
        Dim bits As Long, width As Integer
        Select Case True
            Case TypeOf arg Is Short
                bits = CShort(arg) And &HFFFFL : width = 16
            Case TypeOf arg Is Integer
                bits = CInt(arg) And &HFFFFFFFFL : width = 32
            Case TypeOf arg Is Single
                bits = BitConverter.ToInt32(BitConverter.GetBytes(CSng(arg)), 0) And &HFFFFFFFFL : width = 32
            Case Else
                Return If(TypeOf arg Is IFormattable, CType(arg, IFormattable).ToString(fmt, culture), Convert.ToString(arg, culture))
        End Select
        Select Case fmt
            Case "H"
                Return bits.ToString("X" & (width \ 4).ToString())
            Case "B"
                Return Convert.ToString(bits, 2).PadLeft(width, "0"c)
            Case Else
                Return CType(arg, IFormattable).ToString(Nothing, culture)
        End Select
    End Function

End Class
