Imports System.Net

''' <summary>
'''     This class contains methods to assist with shared networking functionality
'''     that is not specific to certain application components such as BESTNET.
''' </summary>
Public NotInheritable Class NetworkUtils
#Region " Constructors "

  ''' <summary>
  ''' Only shared members, so no instances are created.
  ''' </summary>
  Private Sub New()
  End Sub

#End Region

#Region " Host Order Conversion Methods "

  ''' <summary>
  '''     Converts from network byte order to host byte order.
  ''' </summary>
  ''' <param name="source"> The number in network byte order. </param>
  ''' <returns> The number in host byte order. </returns>
  Public Shared Function NetworkToHostOrder(ByVal source As UInt16) As UInt16
    ' On big-endian hosts network order already is host order, and the value passes through
    ' unchanged.
    Dim host As UInt16 = source
    If BitConverter.IsLittleEndian Then
      ' Reverse the bytes
      host = CType((source >> 8 And &HFF%) Or (source << 8), UInt16)
    End If
    Return host
  End Function

  ''' <summary>
  '''     Converts from network byte order to host byte order.
  ''' </summary>
  ''' <param name="source"> The number in network byte order. </param>
  ''' <returns> The number in host byte order. </returns>
  Public Shared Function NetworkToHostOrder(ByVal source As UInt32) As UInt32
    Dim host As UInt32 = source
    If BitConverter.IsLittleEndian Then
      ' Reverse the bytes
      host = (CType(source >> 24 And &HFFL, UInteger)) Or (CType(source >> 8 And &HFF00L, UInteger)) Or (CType(source << 8 And &HFF0000L, UInteger)) Or (source << 24)
    End If
    Return host
  End Function

  ''' <summary>
  '''     Converts from network byte order to host byte order.
  ''' </summary>
  ''' <param name="source"> The number in network byte order. </param>
  ''' <returns> The number in host byte order. </returns>
  Public Shared Function NetworkToHostOrder(ByVal source As UInt64) As UInt64
    Dim host As UInt64 = source
    If BitConverter.IsLittleEndian Then
      ' Reverse the bytes
      Dim msw As UInt32 = CType((source >> 32), UInt32)
      Dim lsw As UInt32 = CType((source And &HFFFFFFFFL), UInt32)
      host = Convert.ToUInt64(NetworkToHostOrder(lsw)) << 32 Or NetworkToHostOrder(msw)
    End If
    Return host
  End Function

  ''' <summary>
  '''     Converts from network byte order to host byte order.
  ''' </summary>
  ''' <param name="source"> The number in network byte order. </param>
  ''' <returns> The number in host byte order. </returns>
  Public Shared Function NetworkToHostOrder(ByVal source As Int16) As Int16
    ' The signed overloads use the System.Net conversion.
    Return IPAddress.NetworkToHostOrder(source)
  End Function

  ''' <summary>
  '''     Converts from network byte order to host byte order.
  ''' </summary>
  ''' <param name="source"> The number in network byte order. </param>
  ''' <returns> The number in host byte order. </returns>
  Public Shared Function NetworkToHostOrder(ByVal source As Int32) As Int32
    Return IPAddress.NetworkToHostOrder(source)
  End Function

  ''' <summary>
  '''     Converts from network byte order to host byte order.
  ''' </summary>
  ''' <param name="source"> The number in network byte order. </param>
  ''' <returns> The number in host byte order. </returns>
  Public Shared Function NetworkToHostOrder(ByVal source As Int64) As Int64
    Return IPAddress.NetworkToHostOrder(source)
  End Function

#End Region

#Region " GetFloatValue Methods "

  ''' <summary>
  '''     Gets the float value from the given <paramref name="byteList" />.
  ''' </summary>
  ''' <param name="byteList"> The byte list holding the float value represented in network byte order. </param>
  ''' <returns></returns>
  ''' <remarks>
  '''     A floating point value in the following form (length):
  '''     <para>Single/Float (4 bytes / 32 bits)</para>
  ''' </remarks>
  Public Shared Function GetFloatValue(ByVal byteList As IEnumerable(Of Byte)) As Single
    ' Only the first four bytes are used. Any extra bytes are ignored.
    Dim floatValue As Single = 0
    If byteList Is Nothing OrElse byteList.Count < 4 Then
      Throw New ArgumentException("Not enough bytes to convert to a float value.  Need 4 bytes.", "byteList")
    End If
    Try
      ' Network byte order is "big endian"; convert it to the proper float value
      floatValue = BitConverter.ToSingle(BitConverter.GetBytes(UInt32.Parse(NetworkToHostOrder(BitConverter.ToInt32(byteList.ToArray(), 0)).ToString("X"), Globalization.NumberStyles.AllowHexSpecifier)), 0)
    Catch ex As Exception
      'swallow the exception
    End Try

    ' Any failure during conversion leaves the result at 0.
    Return floatValue
  End Function

#End Region
End Class
