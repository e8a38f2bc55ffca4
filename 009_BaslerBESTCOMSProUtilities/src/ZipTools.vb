Imports System.IO

Imports ICSharpCode.SharpZipLib.Zip.Compression
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

''' <summary>
''' Summary description for ZipTools.
''' </summary>
Friend NotInheritable Class ZipTools

    Private Sub New()
    End Sub
    ''' <summary>
    ''' Compresses a ByteArray using highest compression
    ''' with support for large files
    ''' </summary>
    ''' <param name="byteArray">
    ''' The incoming data in a ByteArray
    ''' </param>
    Public Shared Function CompressByteArray(ByVal byteArray() As Byte) As Byte()
        Dim outStream As New MemoryStream()
        ' The Deflater writes a zlib stream at its highest level, which is the format
        ' InflaterInputStream reads in DecompressByteArray.
        Dim compressor As New Deflater(Deflater.BEST_COMPRESSION)
        Dim zipstream As New DeflaterOutputStream(outStream, compressor)
        Try
            zipstream.Write(byteArray, 0, byteArray.Length)
            ' Finish writes the remaining compressed data and trailer; taking ToArray before it
            ' would return truncated output.
            zipstream.Finish()
            Return outStream.ToArray()
        Catch e As Exception

            Throw
        Finally
            zipstream.Close()
            outStream.Close()
        End Try
    End Function 'Compress

    ''' <summary>
    ''' Decompresses a ByteArray
    ''' </summary>
    ''' <param name="byteArray">
    ''' The incoming data in a ByteArray
    ''' </param>
    Public Shared Function DecompressByteArray(ByVal byteArray() As Byte) As Byte()
        ' Output is read in 4096-byte chunks into a growing MemoryStream, so the uncompressed size
        ' need not be known. For example, 10000 bytes arrive as 4096, 4096 and 1808, and then Read
        ' returns 0.
        Dim sinkStream As Byte() = New Byte(4095) {}
        Dim outStream As New MemoryStream()
        Dim zipstream As New InflaterInputStream(New MemoryStream(byteArray))
        Try

            While True
                Dim bytesRead As Integer = zipstream.Read(sinkStream, 0, sinkStream.Length)
                If bytesRead <= 0 Then
                    Exit While
                End If
                outStream.Write(sinkStream, 0, bytesRead)
            End While


            Return outStream.ToArray()
        Catch e As Exception

            Throw
        Finally
            zipstream.Close()
            outStream.Close()
        End Try
    End Function

    ''' <summary>
    ''' Read file to ByteArray
    ''' </summary>
    ''' <param name="fileName">Full File Name</param>
    Public Shared Function ReadFileToByteArray(ByVal fileName As String) As Byte()
        Dim bis As FileStream = Nothing
        Dim bos As New MemoryStream()

        Try
            ' FileShare.ReadWrite lets the file open while another handle has it open for writing.
            bis = New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

            ' The array is sized to the file length, so an empty file gives New Byte(-1), an empty
            ' array. CInt throws OverflowException when the length exceeds the Int32 range.
            Dim bytf() As Byte = New Byte(CInt(bis.Length - 1)) {}
            bis.Read(bytf, 0, bytf.Length)

            Return bytf
        Catch e As Exception

            Throw

        Finally
            If bis IsNot Nothing Then
                bis.Close()
            End If
            bos.Close()
        End Try
    End Function

    ''' <summary>
    ''' WriteByteArrayToFile
    ''' </summary>
    ''' <param name="filename">File Name</param>
    Public Shared Function WriteByteArrayToFile(ByVal filename As String, ByVal fileData() As Byte) As Boolean
        Dim bos As FileStream = Nothing
        Try
            ' FileMode.Create overwrites an existing file. Unlike the other methods, any failure
            ' here returns False instead of throwing.
            bos = New FileStream(filename, FileMode.Create)
            bos.Write(fileData, 0, fileData.Length)
            bos.Flush()
            Return True
        Catch e As Exception
            Return False
        Finally
            If bos IsNot Nothing Then
                bos.Close()
            End If
        End Try
    End Function



End Class
