Imports System.Text

''' <summary>
''' Conversions between strings and the byte and word arrays of files and devices.
''' </summary>
Public NotInheritable Class StringUtils

    Private Sub New()
    End Sub

    Public Shared Function UTF8StringToByteArray(ByVal s As String) As Byte()
        Return Encoding.UTF8.GetBytes(s)
    End Function

    Public Shared Function ConvertUTF8ArrayToString(ByVal bytes As Byte()) As String
        Return Encoding.UTF8.GetString(bytes)
    End Function

    ''' <summary>Text from UTF-16 (little-endian) bytes.</summary>
    Public Shared Function ConvertUnicodeArrayToString(ByVal bytes As Byte()) As String
        Return Encoding.Unicode.GetString(bytes)
    End Function

    ''' <summary>The UTF-16 code units of a string, as a device takes them one per register.</summary>
    Public Shared Function StringToUnicodeArray(ByVal s As String) As UShort()
        Return s.Select(Function(c) Convert.ToUInt16(c)).ToArray()
    End Function

    ''' <summary>Bytes from a text of hex digit pairs, e.g. "C0A80001" gives 192, 168, 0, 1.</summary>
    Public Shared Function StringToByteArray(ByVal hex As String) As Byte()
        Return Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray()
    End Function

    ''' <summary>The text of a C string: the bytes up to the first zero byte (all of them if none).</summary>
    Public Shared Function ConvertNullTerminatedStringToVB(ByVal bytes As Byte()) As String
        Dim length As Integer = Array.IndexOf(bytes, CByte(0))
        If length < 0 Then length = bytes.Length
        Return Encoding.UTF8.GetString(bytes, 0, length)
    End Function

End Class
