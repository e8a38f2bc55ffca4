Imports System.IO
Imports System.Text
Imports Basler.TracerX
Imports System.Runtime.CompilerServices

Namespace ArchiveSerialization

   ''' <summary>
   ''' serialize objects to or from binary streams
   ''' </summary>
   Public NotInheritable Class Archive
      ''' <summary>
      ''' Marker Int32 written before a 64-bit time value. Read(Date) treats any other leading Int32
      ''' as a 32-bit time value.
      ''' </summary>
      Private Const cTime64 As Integer = &H8000000A

      ''' <summary>
      ''' Set based on the Operation flag
      ''' true = store (write)
      ''' false = load (read)
      ''' </summary>
      Private ReadOnly writer As BinaryWriter

      Private ReadOnly reader As BinaryReader
      Private ReadOnly op As ArchiveOp = ArchiveOp.load

      Private _objectCount As Integer = 0

      ''' <summary>
      ''' Key is the name of the object. Value is the index in the archive
      ''' </summary>
      ''' <remarks></remarks>
      Private ReadOnly ObjectsSerialized As New Dictionary(Of String, Integer)

      Private Const m_Index As Integer = 0

      Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Utilities.Archive")

      ''' <summary>
      ''' Only the reader or the writer is created. A Write call on a load archive, or a Read call
      ''' on a store archive, fails with NullReferenceException.
      ''' </summary>
      Public Sub New(ByVal stream As Stream, ByVal operation As ArchiveOp)
         op = operation

         If operation = ArchiveOp.load Then
            reader = New BinaryReader(stream, New UTF8Encoding())
         Else
            writer = New BinaryWriter(stream, New UTF8Encoding())

         End If
      End Sub

      Private Sub New()
         'Used for testing.
      End Sub

#Region "Property"
      Public ReadOnly Property BaseStream As Stream
         Get
            If IsStoring() Then
               Return writer.BaseStream
            Else
               Return reader.BaseStream
            End If
         End Get
      End Property
#End Region

#Region "Function"
      Public Function IsStoring() As Boolean
         If op = ArchiveOp.store Then
            Return True
         Else
            Return False
         End If
      End Function

      Public Sub Reset()
      End Sub

      Public Sub Serialize(obj As IArchiveSerialization)
         obj.Serialize(Me)
      End Sub

      ''' <summary>
      ''' Dispatches on the static type T. The supported types must match Read(Of T) so that lists
      ''' round-trip, and any other T throws NotImplementedException.
      ''' </summary>
      Public Sub Write(Of T)(value As T)
         Dim vType = GetType(T)

         If vType Is GetType(String) Then
            Dim sValue = CStr(CObj(value))
            Write(sValue)

         ElseIf vType Is GetType(Boolean) Then
            Dim sValue = CBool(CObj(value))
            Write(sValue)

         ElseIf vType Is GetType(Integer) Then
            Dim sValue = CInt(CObj(value))
            Write(sValue)

         ElseIf vType Is GetType(Long) Then
            Dim sValue = CLng(CObj(value))
            Write(sValue)

         ElseIf vType Is GetType(Byte) Then
            Dim sValue = CByte(CObj(value))
            Write(sValue)

         ElseIf vType Is GetType(UInteger) Then
            Dim sValue = CUInt(CObj(value))
            Write(sValue)

         ElseIf vType Is GetType(Single) Then
            Dim sValue = CSng(CObj(value))
            Write(sValue)

         Else
            Throw New NotImplementedException(String.Format("Write(Of T) is not implemented for {0}", vType.Name))
         End If
      End Sub

#Region "Write"
      Public Sub Write(ByVal b As Byte)
         writer.Write(b)
      End Sub

      ''' <summary>
      ''' Written as two bytes. Convert.ToInt16 throws OverflowException for characters above
      ''' U+7FFF.
      ''' </summary>
      Public Sub Write(ByVal ch As Char)
         ' The BinaryWriter.Write(Char) method uses UTF-8 encoding
         ' to encode characters, which does not agree with the
         ' archiving format.
         writer.Write(Convert.ToInt16(ch))
      End Sub

      Public Sub Write(ByVal n As UShort)
         writer.Write(n)
      End Sub

      Public Sub Write(ByVal n As Short)
         writer.Write(n)
      End Sub

      Public Sub Write(ByVal n As UInteger)
         writer.Write(n)
      End Sub

      Public Sub Write(ByVal n As Integer)
         writer.Write(n)
      End Sub

      Public Sub Write(ByVal n As ULong)
         writer.Write(n)
      End Sub

      Public Sub Write(ByVal n As Long)
         writer.Write(n)
      End Sub

      Public Sub Write(ByVal d As Single)
         writer.Write(d)
      End Sub

      Public Sub Write(ByVal d As Double)
         writer.Write(d)
      End Sub

      ''' <summary>
      ''' Stored as an OLE Automation currency Int64, which is the value scaled by 10000, so 12.5
      ''' becomes 125000. Digits past the fourth decimal place are rounded off.
      ''' </summary>
      Public Sub Write(ByVal d As Decimal)
         Dim oaCurr As Long = Decimal.ToOACurrency(d)
         writer.Write(oaCurr)
      End Sub

      Public Sub Write(ByVal dt As DateTime)
         ' Always writes the 64-bit form: the marker, then the 8-byte value from ToUnixtime.
         writer.Write(cTime64)
         writer.Write(DateTimeUtils.ToUnixtime(dt))

      End Sub

      Public Sub Write(ByVal b As Boolean)
         writer.Write(b)
      End Sub

      ''' <summary>
      ''' Nothing and "" are both written as a single zero byte and read back as String.Empty.
      ''' </summary>
      Public Sub Write(ByVal s As String)
         If String.IsNullOrEmpty(s) = False Then

            ' The prefix counts UTF-8 bytes, not characters, so "é" gives a length of 2.
            Dim buffer As Byte() = StringUtils.UTF8StringToByteArray(s)

            Try
               Select Case CLng(buffer.Length)
                  Case < &HFF
                     ' Length is in one byte.
                     writer.Write(Convert.ToByte(buffer.Length))
                  ' After the 0xFF byte, 0xFFFE and 0xFFFF are reserved. ReadStringLength takes
                  ' 0xFFFE as the 16-bit character marker and 0xFFFF as a sign that a 4-byte
                  ' length follows. For example, 300 bytes are prefixed FF 2C 01.
                  Case < &HFFFE
                     writer.Write(CByte(&HFF))
                     ' Length is in next two bytes.
                     writer.Write(CUShort(buffer.Length))
                  Case < &HFFFFFFFEL
                     writer.Write(CByte(&HFF))
                     writer.Write(CUShort(&HFFFF))
                     ' Length is in next four bytes.
                     writer.Write(buffer.Length)
                  Case Else
                     writer.Write(CByte(&HFF))
                     writer.Write(CUShort(&HFFFF))
                     writer.Write(Convert.ToUInt32(&HFFFFFFFF))
                     ' Length is in next eight bytes.
                     writer.Write(Convert.ToInt64(buffer.Length))
               End Select

               ' Write the string characters.
               If buffer.Length > 0 Then
                  writer.Write(buffer)
               End If

            Catch ex As Exception
               ' Attaches the string and its byte length to the exception before logging and
               ' rethrowing.
               ex.Data.Add("value", s)
               ex.Data.Add("buffer length", buffer.Length)
               log.Error(ex)
               Throw ex
            End Try

         Else
            writer.Write(CByte(0))
         End If
      End Sub

      Public Sub Write(ByVal guid As Guid)
         ' 16 bytes in Guid.ToByteArray order, with no length prefix. Read(Guid) reads exactly 16.
         Dim data As Byte() = guid.ToByteArray()
         Write(data)
      End Sub

      ''' <summary>
      ''' No length prefix is written, so the reader must pass the same size to Read(buffer,
      ''' bufferSize).
      ''' </summary>
      Public Sub Write(ByVal buffer As Byte())
         writer.Write(buffer)
      End Sub

#End Region

#Region "Read"
      Public Function Read(Of T)() As T
         Dim vType = GetType(T)

         If vType Is GetType(String) Then
            Dim sValue As String = String.Empty
            Read(sValue)
            Return CType(CObj(sValue), T)

         ElseIf vType Is GetType(Boolean) Then
            Dim sValue As Boolean
            Read(sValue)
            Return CType(CObj(sValue), T)

         ElseIf vType Is GetType(Integer) Then
            Dim sValue As Integer
            Read(sValue)
            Return CType(CObj(sValue), T)

         ElseIf vType Is GetType(Long) Then
            Dim sValue As Long
            Read(sValue)
            Return CType(CObj(sValue), T)

         ElseIf vType Is GetType(Byte) Then
            Dim sValue As Byte
            Read(sValue)
            Return CType(CObj(sValue), T)

         ElseIf vType Is GetType(UInteger) Then
            Dim sValue As UInteger
            Read(sValue)
            Return CType(CObj(sValue), T)

         ElseIf vType Is GetType(Single) Then
            Dim sValue As Single
            Read(sValue)
            Return CType(CObj(sValue), T)

         Else
            Throw New NotImplementedException(String.Format("Read(Of T) is not implemented for {0}", vType.Name))

         End If
      End Function


      Public Sub Read(ByRef s As String)
         s = MFCStringReader.ReadCString(reader)
      End Sub

      Public Sub Read(ByRef b As Byte)
         b = reader.ReadByte()
      End Sub

      Public Sub Read(ByRef n As UShort)
         Dim val As Byte() = ReadBytes(2)
         n = BitConverter.ToUInt16(val, 0)
      End Sub

      Public Sub Read(ByRef n As Short)
         Dim val As Byte() = ReadBytes(2)
         n = BitConverter.ToInt16(val, 0)
      End Sub

      Public Sub Read(ByRef n As UInteger)
         Dim val As Byte() = ReadBytes(4)
         n = BitConverter.ToUInt32(val, 0)
      End Sub

      Public Sub Read(ByRef n As Integer)
         Dim val As Byte() = ReadBytes(4)
         n = BitConverter.ToInt32(val, 0)
      End Sub

      Public Sub Read(ByRef n As ULong)
         Dim val As Byte() = ReadBytes(8)
         n = BitConverter.ToUInt64(val, 0)
      End Sub

      Public Sub Read(ByRef n As Long)
         Dim val As Byte() = ReadBytes(8)
         n = BitConverter.ToInt64(val, 0)
      End Sub

      Public Sub Read(ByRef ch As Char)
         ' The BinaryWriter.Write(Char) message uses UTF-8 encoding
         ' to encode characters, which does not agree with the
         ' archiving format.
         Dim n As Short
         Read(n)
         ' Convert.ToChar throws OverflowException for a negative Int16.
         ch = Convert.ToChar(n)
      End Sub

      Public Sub Read(ByRef d As Single)
         Dim val As Byte() = ReadBytes(4)
         d = BitConverter.ToSingle(val, 0)
      End Sub

      Public Sub Read(ByRef d As Double)
         Dim val As Byte() = ReadBytes(8)
         d = BitConverter.ToDouble(val, 0)
      End Sub

      Public Sub Read(ByRef d As Decimal)
         ' Inverse of Write(Decimal): the Int64 is divided by 10000.
         Dim value As Long = BitConverter.ToInt64(ReadBytes(8), 0)
         d = Decimal.FromOACurrency(value)
      End Sub

      Public Sub Read(ByRef dt As Date)
         Dim n As Integer
         ' This is either the 64-bit marker or the 32-bit time value itself.
         n = reader.ReadInt32()

         If (n = cTime64) Then
            ' 64-bit time_t value.
            'This reads the ULONGLONG from the file the 8 bytes for milliseconds
            dt = DateTimeUtils.ToCSharpTime(reader.ReadInt64())
         Else
            'This reads the ULONG from the file the 4 bytes for seconds
            dt = DateTimeUtils.ToCSharpTime(n)
         End If
      End Sub

      Public Sub Read(ByRef b As Boolean)
         ' Any nonzero byte reads as True.
         Dim val As Byte() = ReadBytes(1)
         b = BitConverter.ToBoolean(val, 0)
      End Sub

      Public Sub Read(ByRef guid As Guid)
         Dim data As Byte() = ReadBytes(16)
         guid = New Guid(data)
      End Sub

      Public Sub Read(ByRef buffer As Byte(), bufferSize As Integer)
         buffer = ReadBytes(bufferSize)
      End Sub


      ''' <summary>
      ''' Checks the remaining length first, so a truncated stream raises EndOfStreamException
      ''' instead of returning a short array. The stream must support Length and Position.
      ''' </summary>
      Private Function ReadBytes(byteCount As Integer) As Byte()
         If reader.BaseStream.Position + byteCount > reader.BaseStream.Length Then
            Throw New EndOfStreamException()
         End If

         Return reader.ReadBytes(byteCount)
      End Function

#End Region

#Region "Object"
      ''' <summary>
      ''' Read an object name prefixed by an int16 length.
      ''' Characters are 8-bit characters (char or byte).
      ''' </summary>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Private Function ReadObjectNameString() As String
         Dim sr As String = String.Empty

         ' Get the length.
         Dim length As Integer = reader.ReadInt16()

         ' Read and return a 8-bit character string of that length.
         Dim bytes As Byte() = ReadBytes(length)
         If bytes.Length > 0 Then
            sr = BinaryUtils.ByteArrayToAscii(bytes)
         End If
         Return sr
      End Function

      ''' <summary>
      ''' Write an object name string prefixed by an int16 length.
      ''' Characters are 8-bit characters (char or byte).
      ''' </summary>
      ''' <param name="objectName"></param>
      ''' <remarks></remarks>
      Private Sub WriteObjectNameString(objectName As String)
         Dim bytes As Byte() = StringUtils.UTF8StringToByteArray(objectName)
         ' Names over 32767 bytes throw OverflowException.
         writer.Write(Convert.ToInt16(bytes.Length))
         If bytes.Length > 0 Then
            writer.Write(bytes)
         End If
      End Sub

      ''' <summary>
      ''' ReadClassDefinition
      ''' </summary>
      ''' <param name="className"></param>
      ''' <remarks></remarks>
      Public Sub ReadClassDefinition(ByVal className As String)
         ' Tag -1 introduces a new class, and an Int16 schema number and the name follow it. Any
         ' other tag refers to a class already read and has nothing after it.
         Dim nTag As Short
         Read(nTag)
         Dim wObjectTag As Short
         If nTag = -1 Then
            Read(wObjectTag)
            ReadObjectNameString()
         End If
      End Sub

      ''' <summary>
      ''' WriteClassDefinition
      ''' </summary>
      ''' <param name="className"></param>
      ''' <remarks></remarks>
      Public Sub WriteClassDefinition(className As String)

         ' Counts every call, including references and blank names, so stored indices follow call
         ' order. For example, calls with "A", "B", "A" write a new tag for index 1, a new tag for
         ' index 2, then 0x8001.
         _objectCount += 1

         ' A blank name writes nothing but still advances the count.
         If String.IsNullOrWhiteSpace(className) = False Then
            ' See if the name has already been serialized.
            If ObjectsSerialized.ContainsKey(className) Then
               Dim index As Integer = ObjectsSerialized(className)
               ' Setting bit 15 keeps the reference distinct from the -1 new-class tag when it is
               ' read back as Int16. Index 1 is written as 0x8001.
               Write(CUShort(index + &H8000))
            Else
               ObjectsSerialized(className) = _objectCount
               ' Writes the new-class tag, then schema number 1, then the name, which is the
               ' layout ReadClassDefinition expects.
               Write(CShort(-1))
               Write(CShort(1))
               WriteObjectNameString(className)
            End If
         End If
      End Sub

#End Region

#End Region

   End Class

   ''' <summary>
   ''' Class to generally read length-prefixed strings. 
   ''' Will be written to handle:
   ''' 8-bit character strings, or 16-bit character strings
   ''' ASCII or UTF-8
   ''' </summary>
   ''' <remarks></remarks>
   Friend NotInheritable Class MFCStringReader
      'Private ctor to prevent creating objects
      Private Sub New()
      End Sub


      ''' <summary>
      ''' Read a CString (length-prefixed, 8-bit or 16-bit characters).
      ''' </summary>
      ''' <returns>The string or String.Empty if the stream contains an empty string</returns>
      ''' <remarks></remarks>
      Public Shared Function ReadCString(reader As BinaryReader) As String

         ' For return value, if we encounter empty string, we value "empty" is apprpriate.
         Dim sr As String = ""

         ' For conversion between char sizes.
         Dim charEncScaleFactor As Integer
         ' Scale factor for converting number of 1- or 2-byte 
         ' characters to their number of bytes.
         Dim length As Integer

         ' Assume UTF-8 character strings.
         charEncScaleFactor = 1

         ' Get the length.
         length = ReadStringLength(reader)
         ' -1 means the 0xFF 0xFFFE marker: a length counted in 16-bit characters follows, and the
         ' scale factor goes from 1 to 0.
         If length = -1 Then
            ' MFC just stores the character size class if a length is
            ' stored first. Recurse to read the length.
            ' if changes reset the scale factor
            charEncScaleFactor = 1 - charEncScaleFactor
            length = ReadStringLength(reader)
            ' A second marker in a row yields String.Empty.
            If length = -1 Then
               Return sr
            End If
         End If

         ' Convert the number of 8- or 16-bit characters to the 
         ' number of bytes.
         Dim byteCount As Integer = length
         ' With 16-bit characters the byte count doubles, so a length of 3 reads 6 bytes.
         byteCount += (length * (1 - charEncScaleFactor))

         If length <> 0 Then
            ' Read and return a character string of that length.
            ' Allocate and fill a character buffer.
            Dim bytes As Byte() = ReadBytes(reader, byteCount)

            ' Create the string now.
            If charEncScaleFactor > 0 Then
               sr = StringUtils.ConvertUTF8ArrayToString(bytes)
            Else
               sr = StringUtils.ConvertUnicodeArrayToString(bytes)
            End If
         End If
         Return sr
      End Function

      ''' <summary>
      ''' Works to handle case where first size is 8bit, then 16, then 32, as we 
      ''' run into this when dealing with old DST files - from MFC apps.
      ''' </summary>
      ''' <param name="reader"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Private Shared Function ReadStringLength(reader As BinaryReader) As Integer
         ' A single byte below 0xFF is the length itself. 0xFF means a UInt16 follows, where
         ' 0xFFFE marks 16-bit characters (-1) and 0xFFFF means a UInt32 length follows.
         Dim byteLen As Byte = reader.ReadByte()
         If byteLen < &HFF Then
            Return byteLen
         End If

         ' Length is stored in next 2 bytes.
         Dim shortLen As UShort = reader.ReadUInt16()
         If shortLen = &HFFFE Then
            ' Error.
            Return -1
         End If

         If shortLen = &HFFFF Then
            ' Length is stored in next 4 bytes.
            Dim intLen As UInteger = reader.ReadUInt32()
            ' CInt throws OverflowException for lengths above Int32.MaxValue.
            Return CInt(intLen)
         End If

         Return shortLen
      End Function


      Private Shared Function ReadBytes(reader As BinaryReader, byteCount As Integer) As Byte()
         If reader.BaseStream.Position + byteCount > reader.BaseStream.Length Then
            Throw New EndOfStreamException()
         End If

         Return reader.ReadBytes(byteCount)
      End Function
   End Class
End Namespace
