Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Security.Cryptography


''' <summary>
''' Contains utilities for encrypting and decrypting data
''' </summary>
Public NotInheritable Class CryptographyUtils
    Implements IDisposable

#Region "Member Variables"

    Private _crypto As SymmetricAlgorithm
    ''' <summary>
    ''' To detect redundant calls to Dispose()
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Cryptography utilities can not be instantiated without proper arguments.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Creates a new instance of the CryptographyUtils class.
    ''' </summary>
    ''' <param name="type">EncryptionType enumeration member</param>
    ''' <param name="key">Key used to encrypt and decrypt the data</param>
    ''' <param name="iv">Initialization vector used to validate the key</param>
    ''' <exceptions cref="System.ArgumentException">Thrown when an invalid value is specified for <i>type</i>.</exceptions>
    ''' <remarks>
    ''' A class derived from SymmetricAlgorithm is instantiated
    ''' and assigned to _crypto according to <i>type</i>.
    ''' </remarks>
    Public Sub New(ByVal type As EncryptionType, ByVal key As String, ByVal iv As String)

        Select Case type
            Case EncryptionType.DES
                _crypto = New DESCryptoServiceProvider
            Case EncryptionType.TripleDES
                _crypto = New TripleDESCryptoServiceProvider
            Case Else
                Throw New ArgumentException("Invalid EncryptionType")
        End Select

        ' Setup the key data used to validate encrypted data.
        Dim keyData As Byte() = BinaryUtils.AsciiToByteArray(key)
        ValidateByteLength(keyData, _crypto.LegalKeySizes(0).MinSize \ 8, _crypto.LegalKeySizes(0).MaxSize \ 8)
        _crypto.Key = keyData
        ' Setup the initialization vector.
        Dim ivData As Byte() = BinaryUtils.AsciiToByteArray(iv)
        ValidateByteLength(ivData, _crypto.BlockSize \ 8, _crypto.BlockSize \ 8)
        _crypto.IV = ivData
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>Encrypts data.</summary>
    ''' <param name="data">The data to encrypt.</param>
    ''' <returns>A string containing the encrypted data.</returns>
    Public Function Encrypt(ByVal data As String) As String

        Dim encryptedData As String = String.Empty

        Using ms As New MemoryStream()
            Using css As New System.Security.Cryptography.CryptoStream(ms, _crypto.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

                Dim bytesData As Byte() = BinaryUtils.AsciiToByteArray(data)
                css.Write(bytesData, 0, bytesData.Length)
            End Using
            encryptedData = Convert.ToBase64String(ms.ToArray)
        End Using

        Return encryptedData
    End Function

    ''' <summary>Decrypts data.</summary>
    ''' <param name="encryptedData">The data to decrypt.</param>
    ''' <returns>A string containing the decrypted data.</returns>
    ''' <exception cref="System.Security.Cryptography.CryptographicException">Thrown when the key used to decrypt the data is invalid.</exception>
    Public Function Decrypt(ByVal encryptedData As String) As String

        Dim decryptedData As String = String.Empty

        Try

            Dim data As Byte() = Convert.FromBase64String(encryptedData)

            Using ms As New MemoryStream(data, 0, data.Length)
                Using css As New CryptoStream(ms, _crypto.CreateDecryptor(), CryptoStreamMode.Read)
                    Using sr As New StreamReader(css)
                        decryptedData = sr.ReadToEnd()
                    End Using
                End Using
            End Using

        Catch ex As CryptographicException
            Throw New CryptographicException(MLString.ml_string(90, "Unable to decrypt data. The provided key may be invalid."), ex)
        End Try

        Return decryptedData

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Pads or truncates a byte array to conform to a specific length range.
    ''' </summary>
    ''' <param name="data">Byte array to validate</param>
    ''' <param name="minBytes">Minimum length of the byte array</param>
    ''' <param name="maxBytes">Maximum length of the byte array</param>
    Private Shared Sub ValidateByteLength(ByRef data As Byte(), ByVal minBytes As Integer, ByVal maxBytes As Integer)

        If data.Length < minBytes Then
            ' Pad the data
            Dim newData(minBytes - 1) As Byte
            Array.Copy(data, newData, data.Length)
            data = newData
        End If

        If data.Length > maxBytes Then
            ' Truncate the data
            Dim newData(maxBytes - 1) As Byte
            Array.Copy(data, newData, newData.Length)
            data = newData
        End If

    End Sub

#End Region

#Region "IDisposable Support"

#Region "Nested Classes"

    ''' <summary>
    ''' EncryptionType enum handles input into constructor
    ''' </summary>
    Public Enum EncryptionType
        DES = 0
        TripleDES = 1
    End Enum

#End Region

    ''' <summary>
    ''' Dispose method required by IDisposable.
    ''' </summary>
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Release the managed cryptographic resources.
                If _crypto IsNot Nothing Then _crypto.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Disposes of the object by implementing IDisposable.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put your cleanup in the 
        ' Dispose(disposing As Boolean) method instead.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
