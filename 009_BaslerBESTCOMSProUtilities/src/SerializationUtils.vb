Imports System
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO.IsolatedStorage

''' <summary>
''' Perform serialization/deserialicalization of an object
''' </summary>
'''<exclude />
Public NotInheritable Class SerializationUtils
    Private Sub New()
    End Sub

    Public Shared Sub Serialize(fullFileName As String, obj As Object, compress As Boolean)
        Dim fs As Stream = Nothing
        Dim formatter As New BinaryFormatter()
        Try
            If compress Then
                fs = New MemoryStream      'file Stream
                formatter.Serialize(fs, obj)                        'serialize object to stream
                Dim bufferLength As Integer = CInt(fs.Length)
                Dim buffer As Byte() = DirectCast(fs, MemoryStream).ToArray()
                buffer = ZipTools.CompressByteArray(buffer)
                ZipTools.WriteByteArrayToFile(fullFileName, buffer)
            Else
                fs = New FileStream(fullFileName, FileMode.Create)      'file Stream
                formatter.Serialize(fs, obj)                            'serialize object to stream
            End If
        Catch exception As SerializationException
            Throw
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub


    Public Shared Function Deserialize(fullFileName As String, decompress As Boolean) As Object
        Dim formatter As New BinaryFormatter()
        Dim fs As Stream = Nothing
        Try
            If decompress Then
                Dim data As Byte() = ZipTools.ReadFileToByteArray(fullFileName)
                Dim ms As New MemoryStream(ZipTools.DecompressByteArray(data))
                fs = ms
            Else
                fs = New FileStream(fullFileName, FileMode.Open, FileAccess.Read)    'file Stream
            End If
            Return formatter.Deserialize(fs)                        'Deserialize object from stream
        Catch exception As SerializationException
            Throw
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Function


    ''' <summary>
    ''' Deserlialize an object from an XML file
    ''' </summary>
    ''' <param name="filename">XML file to load object from</param>
    ''' <param name="type">Type of object to load</param>
    ''' <returns>Object that was serialized into the file</returns>
    ''' <Note>You need to explicitly cast the returned object</Note>
    ''' <Example>anObject = CType(SerializationUtils.XMLDeserialize(fileName, GetType(anObject)), anObject)</Example>
    Public Shared Function XMLDeserialize(filename As String, type As Type) As Object
        Dim xmlSerialize As New XmlSerializer(type)
        Dim fs As System.IO.FileStream = Nothing
        Try
            fs = New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Return xmlSerialize.Deserialize(fs)
        Catch ex As Exception
            Throw
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Serialize an object to an XML file
    ''' </summary>
    ''' <param name="filename">XML file to serialize object to</param>
    ''' <param name="obj">Object to serialize</param>
    Public Shared Sub XMLSerialize(filename As String, obj As Object)
        Dim xmlSerialize As New XmlSerializer(obj.GetType)
        Dim fso As TextWriter = Nothing
        Try
            fso = New System.IO.StreamWriter(filename)
            xmlSerialize.Serialize(fso, obj)
        Catch ex As Exception
            Throw
        Finally
            If fso IsNot Nothing Then
                fso.Close()
            End If
        End Try
        fso.Close()
    End Sub

    ''' <summary>
    ''' Serialize the specified object to an XML Stream
    ''' </summary>
    ''' <param name="ioStream">System.IO.Stream, Stream to which specified object will be serialized</param>
    ''' <param name="obj">Object, Object to be serialized to XML on outputstream</param>
    Public Shared Sub XmlSerializeToIOStream(ioStream As System.IO.Stream, obj As Object)
        Dim xmlSerialize As New XmlSerializer(obj.GetType)
        xmlSerialize.Serialize(ioStream, obj)
    End Sub

    ''' <summary>
    ''' Deserialize an object of the specified type from an XML Stream
    ''' </summary>
    ''' <param name="ioStream">System.IO.Stream, Stream containing XML-serialized object data</param>
    ''' <param name="objType">Type of the object to be deserialized from input stream</param>
    ''' <returns>Object, Object reconstituted from the XML-serialized object data</returns>
    Public Shared Function XmlDeserializeFromIOStream(ioStream As System.IO.Stream, objType As Type) As Object
        Dim xmlserializer As New XmlSerializer(objType)
        Return xmlserializer.Deserialize(ioStream)
    End Function

    ''' <summary>
    ''' Serialize the specified object to an Isolated Storage
    ''' </summary>
    ''' <param name="obj">Object, Object to be XML-serialized to isolated storage</param>
    ''' <param name="section">String, Section Name in Isolated Storage to store this object under</param>
    Public Shared Sub XmlSerializeToIsolatedStorage(obj As Object, section As String)
        Dim isfstream As New IsolatedStorageFileStream(section & ".xml", FileMode.Create, IsolatedStorageFile.GetUserStoreForDomain)
        Try
            XmlSerializeToIOStream(isfstream, obj)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be XML serialized to Isolated Storage", obj.GetType.Name))
        Finally
            isfstream.Close()
        End Try
    End Sub


    Public Shared Sub XmlSerializeToRegistry(obj As Object, appName As String, section As String, key As String)
        Dim ms As New System.IO.MemoryStream
        Try
            ' Serialize object to XML memory stream
            XmlSerializeToIOStream(ms, obj)

            ' Convert stream to string
            Dim objXmlString As String = System.Text.Encoding.UTF8.GetString(ms.ToArray)

            ' Store into key in registry
            SaveSetting(appName, section, key, objXmlString)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be XML serialized to Registry", obj.GetType.Name))
        Finally
            ms.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Serialize the specified object to an XML File
    ''' </summary>
    ''' <param name="obj">Object, Object to be XML-serialized to file</param>
    ''' <param name="fileNameAndPath">String, Full File Name and Path</param>
    Public Shared Sub XmlSerializeToXmlFile(obj As Object, fileNameAndPath As String)
        Dim objfile As System.IO.FileStream = System.IO.File.Create(fileNameAndPath)

        Try
            XmlSerializeToIOStream(objfile, obj)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be XML serialized to XML File", obj.GetType.Name))
        Finally
            objfile.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deserialize an object of the specified type from Isolated Storage
    ''' </summary>
    ''' <param name="objType">Type, Type of object to deserialize from section name</param>
    ''' <param name="section">String, Section name under which desired object is stored</param>
    ''' <returns>Object, Deserialized object de-persisted from Isolated Storage</returns>
    Public Shared Function XmlDeserializeFromIsolatedStorage(objType As Type, section As String) As Object
        Dim isfstream As IsolatedStorageFileStream

        ' Open file for read
        Try
            isfstream = New IsolatedStorageFileStream(section & ".xml", FileMode.Open, IsolatedStorageFile.GetUserStoreForDomain)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be found in Isolated Storage", objType.Name))
        End Try

        Try
            Return XmlDeserializeFromIOStream(isfstream, objType)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be XML deserialized from Isolated Storage", objType.Name))
        Finally
            isfstream.Close()
        End Try
    End Function


    Public Shared Function XmlDeserializeFromRegistry(objType As Type, appName As String, section As String, key As String) As Object
        Dim xmlString As String = String.Empty
        Try
            xmlString = GetSetting(appName, section, key, "")
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be found in Windows Registry", objType.Name))
        End Try

        Dim ms As System.IO.MemoryStream = Nothing

        Try
            ms = New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(xmlString))
            Return XmlDeserializeFromIOStream(ms, objType)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be XML deserialized from Windows Registry", objType.Name))
        Finally
            ms.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deserialize an object of the specified type from an XML file
    ''' </summary>
    ''' <param name="objType">Type of object to deserialize</param>
    ''' <param name="fileNameAndPath">String, Full File Name and Path</param>
    ''' <returns>Object, Deserialized object from the specified file</returns>
    Public Shared Function XmlDeserializeFromXmlFile(objType As Type, fileNameAndPath As String) As Object
        ' Open file for read
        Dim objFile As System.IO.FileStream
        Try
            objFile = System.IO.File.OpenRead(fileNameAndPath)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be found in file '{1}'", objType.Name, System.IO.Path.GetFileName(fileNameAndPath)))
        End Try

        Try
            Return XmlDeserializeFromIOStream(objFile, objType)
        Catch
            Throw New Exception(String.Format("Object '{0}' could not be XML deserialized from file '{1}'", objType.Name, System.IO.Path.GetFileName(fileNameAndPath)))
        Finally
            objFile.Close()
        End Try
    End Function

End Class
