Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class ActivationUtils

    ''' <summary>
    ''' Mixed between the upper-case and lower-case forms of a company name in
    ''' GenerateCompanyNameHash, so the hash depends on this constant as well as on the name.
    ''' </summary>
    Private Const SPECIALDATA As String = "SPECIAL_DATA_PLACEHOLDER"
    ''' <summary>
    ''' Shared key and IV strings read by Encrypt and Decrypt. Every public Shared method overwrites
    ''' both with its own arguments before serializing or decrypting, so the values from the latest
    ''' call or constructed instance apply to all callers.
    ''' </summary>
    Private Shared _desKey As String
    Private Shared _desIV As String
    ''' <summary>
    ''' Written as the first byte of every serialized key. DeSerialize accepts any version up to
    ''' this value and rejects higher ones, so raising it makes readers built with the old value
    ''' refuse new keys.
    ''' </summary>
    Private Const CURRENT_KEY_VERSION As Byte = 1

    ''' <summary>
    ''' This can be instantiated as a non-shared class. This allows non-Shared callers to instantiate the class
    ''' and only have to provide the DES KEY and IV once.
    ''' </summary>
    Public Sub New(ByVal desKey As String, ByVal desIV As String)
        ' Storing into the Shared fields makes the key and IV class-wide, not per instance. A
        ' later Shared call with different values replaces them for this instance too.
        _desIV = desIV
        _desKey = desKey
    End Sub

    ''' <summary>
    ''' Private parameterless constructor, so code outside the class cannot create an instance
    ''' without supplying a key and IV.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Method used to create a Activation key (other than Workstation Key).
    ''' </summary>
    ''' <param name="keyType">Type of key (see ActivationKeyType Enumeration</param>
    ''' <param name="companyName">Company Name as provided by the operator.</param>
    ''' <param name="securityLevel">Security level (see ActivationSecurityLevels Enumeration).</param>
    ''' <param name="expirationDate">Expiration Date as provided by the operator.</param>
    ''' <returns>An ActivationKey that can be used to create an Activation file.</returns>
    Public Shared Function GenerateActivationKey(ByVal keyType As ActivationKeyType, _
                                                 ByVal companyName As String, _
                                                 ByVal securityLevel As ActivationSecurityLevels, _
                                                 ByVal expirationDate As Date, _
                                                 ByVal desKey As String, _
                                                 ByVal desIV As String) As String
        Dim stream As MemoryStream
        Dim encryptedString As String

        _desKey = desKey
        _desIV = desIV

        ' PcLicense and PurchaseBlock need extra data and have their own overloads, so they are
        ' rejected here. SiteLicense and any other key type fall to Case Else, and for a type
        ' Serialize has no case for, only the version and type bytes are written.
        Select Case keyType
            Case ActivationKeyType.PcLicense
                Throw New ArgumentException(ml_string(35, "The Workstation ID must be supplied when generating a Workstation License"))
            Case ActivationKeyType.PurchaseBlock
                Throw New ArgumentException(ml_string(36, "The Controller ID and Block Number must be supplied when generating a Purchase Block key."))
            Case Else
                If String.IsNullOrEmpty(companyName) Then
                    Throw New ArgumentException(ml_string(37, "Company Name must be provided."))
                Else
                    ' Example: a SiteLicense for "ACME" serializes to 1 version byte + 1 type byte
                    ' + 4 length bytes + 4 name bytes + 1 security byte + 8 tick bytes = 19 bytes.
                    ' Encrypt turns those into a 28-character Base64 string before encrypting it.
                    stream = Serialize(New ActivationParms(keyType, companyName, securityLevel, expirationDate))
                    encryptedString = Encrypt(stream)
                End If
        End Select
        ' The result is assigned only on the success path, because each error branch throws
        ' instead.
        GenerateActivationKey = encryptedString
    End Function


    ''' <summary>
    ''' Method used to create a Workstation Activation key.
    ''' </summary>
    ''' <param name="keyType">TYpe of key (see ActivationKeyType Enumeration</param>
    ''' <param name="companyName">Company Name as provided by the operator.</param>
    ''' <param name="workstationID">Name of workstation as provided by the operator.</param>
    ''' <param name="securityLevel">Security level (see ActivationSecurityLevels Enumeration).</param>
    ''' <param name="expirationDate">Expiration Date as provided by the operator.</param>
    ''' <returns>An ActivationKey that can be used to create an Activation file.</returns>
    Public Shared Function GenerateActivationKey(ByVal keyType As ActivationKeyType, _
                                                 ByVal companyName As String, _
                                                 ByVal workstationID As String, _
                                                 ByVal securityLevel As ActivationSecurityLevels, _
                                                 ByVal expirationDate As Date, _
                                                 ByVal desKey As String, _
                                                 ByVal desIV As String) As String
        Dim stream As MemoryStream
        Dim encryptedString As String

        _desKey = desKey
        _desIV = desIV

        ' Only PurchaseBlock is rejected here, so SiteLicense is accepted too. Serialize then
        ' writes no workstation ID for it, because that field is written only for PcLicense.
        Select Case keyType
            Case ActivationKeyType.PurchaseBlock
                Throw New ArgumentException(ml_string(36, "The Controller ID and Block Number must be supplied when generating a Purchase Block key."))
            Case Else
                ' The company name is checked first, so a call missing both values reports only
                ' the company name.
                If String.IsNullOrEmpty(companyName) Then
                    Throw New ArgumentException(ml_string(37, "Company Name must be provided."))
                ElseIf String.IsNullOrEmpty(workstationID) Then
                    Throw New ArgumentException(ml_string(38, "Workstation Name must be provided."))
                Else
                    ' For PcLicense the workstation ID is appended after the expiration ticks, as
                    ' a 4-byte length followed by its ASCII bytes.
                    stream = Serialize(New ActivationParms(keyType, companyName, workstationID, securityLevel, expirationDate))
                    encryptedString = Encrypt(stream)
                End If
        End Select
        GenerateActivationKey = encryptedString
    End Function


    ''' <summary>
    ''' Method used to create a Purchase Block Activation key.
    ''' </summary>
    ''' <param name="keyType">Type of key (see ActivationKeyType Enumeration</param>
    ''' <param name="controllerID">Controller ID as provided by the operator.</param>
    ''' <param name="blockNumber">Block Number as provided by the operator.</param>
    ''' <returns>An ActivationKey that can be used to create an Activation file.</returns>
    Public Shared Function GenerateActivationKey(ByVal keyType As ActivationKeyType, _
                                                 ByVal controllerID As Integer, _
                                                 ByVal blockNumber As Integer, _
                                                 ByVal desKey As String, _
                                                 ByVal desIV As String) As String

        Dim encryptedString As String
        Dim stream As MemoryStream

        _desKey = desKey
        _desIV = desIV

        ' Site and workstation licenses need the company-name overloads. Every other type,
        ' including PurchaseBlock, is serialized as two 4-byte integers after the 2-byte header,
        ' 10 bytes in all.
        Select Case keyType
            Case ActivationKeyType.SiteLicense
                Throw New ArgumentException(ml_string(40, "The Company Name must be supplied when generating a Site License."))
            Case ActivationKeyType.PcLicense
                Throw New ArgumentException(ml_string(39, "The Company Name and Workstation ID must be supplied when generating a Workstation License."))
            Case Else
                ' Controller ID and block number are not range-checked, and a negative value is
                ' stored as its 4-byte two's complement.
                stream = Serialize(New ActivationParms(keyType, controllerID, blockNumber))
                encryptedString = Encrypt(stream)
                GenerateActivationKey = encryptedString
        End Select
    End Function


    ''' <summary>
    ''' Method used to parse an Activation Key.
    ''' </summary>
    ''' <param name="key">Activation Key to parse.</param>
    ''' <returns>ActivationParams object containing the parsed Activation parameters.</returns>
    Public Shared Function ParseKey(ByVal key As String, _
                                    ByVal desKey As String, _
                                    ByVal desIV As String) As ActivationParms

        ' This fresh ActivationParms is the fallback. If decryption, Base64 decoding or
        ' DeSerialize throws, this object is returned with only ErrorText set.
        Dim parms As New ActivationParms
        _desKey = desKey
        _desIV = desIV

        Try
            ' Reverses Encrypt: the decrypted text is the Base64 form of the serialized bytes, so
            ' it is decoded back to bytes before DeSerialize reads them.
            parms = DeSerialize(New MemoryStream(Convert.FromBase64String(Decrypt(key))))
        Catch ex As Exception
            ' Any failure, including the newer-version exception thrown by DeSerialize, ends up as
            ' this one generic message. The specific exception reaches only the event log.
            parms.ErrorText = ml_string(41, "Unable to parse the Activation Key.  The provided key may be invalid.")
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        ParseKey = parms
    End Function


    Private Shared Function Serialize(ByVal parms As ActivationParms) As MemoryStream
        Dim stream As New MemoryStream()
        Dim bytes() As Byte
        ' The header is always two bytes: the format version, then the key type. Key type values
        ' must therefore fit in 0..255, or Convert.ToByte throws OverflowException.
        stream.WriteByte(CURRENT_KEY_VERSION)
        stream.WriteByte(Convert.ToByte(parms.KeyType))
        Select Case parms.KeyType
            Case ActivationKeyType.SiteLicense _
                    , ActivationKeyType.PcLicense
                ' The prefix is the character count. ASCII encoding yields one byte per character
                ' (a non-ASCII character becomes '?'), so the prefix also equals the byte count
                ' that DeSerialize reads back.
                bytes = BitConverter.GetBytes(parms.CompanyName.Length())
                stream.Write(bytes, 0, bytes.Length)
                bytes = Encoding.ASCII.GetBytes(parms.CompanyName)
                stream.Write(bytes, 0, bytes.Length)
                stream.WriteByte(Convert.ToByte(parms.SecurityLevel))
                ' Expiration is stored as DateTime.Ticks in 8 bytes. DeSerialize rebuilds it with
                ' New DateTime(ticks), so the DateTimeKind is not kept.
                bytes = BitConverter.GetBytes(parms.ExpirationDate.Ticks)
                stream.Write(bytes, 0, bytes.Length)
                If parms.KeyType = ActivationKeyType.PcLicense Then
                    bytes = BitConverter.GetBytes(parms.WorkstationID.Length())
                    stream.Write(bytes, 0, bytes.Length)
                    bytes = Encoding.ASCII.GetBytes(parms.WorkstationID)
                    stream.Write(bytes, 0, bytes.Length)
                End If

            Case ActivationKeyType.PurchaseBlock
                ' BitConverter uses the machine's byte order for both writing here and reading in
                ' DeSerialize, so keys round-trip between machines of the same endianness.
                bytes = BitConverter.GetBytes(parms.ControllerID)
                stream.Write(bytes, 0, bytes.Length)
                bytes = BitConverter.GetBytes(parms.BlockNumber)
                stream.Write(bytes, 0, bytes.Length)
        End Select
        ' The stream position is left at the end. Encrypt uses ToArray, which copies the whole
        ' buffer regardless of position.
        Serialize = stream
    End Function

    Private Shared Function DeSerialize(ByVal stream As MemoryStream) As ActivationParms
        Dim parms As New ActivationParms()
        Dim bytes() As Byte = {}
        Dim parseError As Boolean = False
        Dim msg As String = ml_string(179, "The Activation Key is not valid.")
        Dim versionMsg As String = ml_string(180, "This Activation Key was created by a newer version of the Key Creator.  A newer version of BESTCOMSPro is needed.")
        Dim keyVersion As Byte

        ' ReadByte returns -1 at end of stream, and Convert.ToByte(-1) throws OverflowException.
        ' An empty payload therefore throws here, and ParseKey reports it.
        keyVersion = Convert.ToByte(stream.ReadByte())
        ' Equal or lower versions are read with the current layout; only a higher version is
        ' refused.
        If keyVersion > CURRENT_KEY_VERSION Then
            Throw New Exception(versionMsg)
        End If

        ' A missing type byte also gives -1 and throws here.
        parms.KeyType = CType(Convert.ToByte(stream.ReadByte()), ActivationKeyType)
        Select Case parms.KeyType
            Case ActivationKeyType.SiteLicense _
                    , ActivationKeyType.PcLicense
                Try
                    Dim length As Integer = 0

                    bytes = New Byte(3) {}
                    ' Each fixed-size field is read with a short-read check. Any shortfall sets
                    ' the generic message and parseError, which skips the remaining fields.
                    If stream.Read(bytes, 0, 4) < 4 Then
                        parms.ErrorText = msg
                        parseError = True
                    Else
                        length = BitConverter.ToInt32(bytes, 0)
                    End If
                    If Not parseError Then
                        ' A zero or negative length leaves CompanyName unset without flagging an
                        ' error.
                        If length > 0 Then
                            bytes = New Byte(length - 1) {}
                            ' A huge length from a damaged key can make the allocation throw. That
                            ' exception lands in the Catch below, which copies its message into
                            ' ErrorText.
                            If stream.Read(bytes, 0, length) < length Then
                                parms.ErrorText = msg
                                parseError = True
                            Else
                                parms.CompanyName = Encoding.ASCII.GetString(bytes)
                            End If
                        End If
                    End If

                    If Not parseError Then
                        ' Read without a length check: at end of stream, ReadByte's -1 is cast to
                        ' the enum, but the following 8-byte read then comes up short and flags
                        ' the error.
                        parms.SecurityLevel = CType(stream.ReadByte(), ActivationSecurityLevels)
                        bytes = New Byte(7) {}
                        If stream.Read(bytes, 0, 8) < 8 Then
                            parms.ErrorText = msg
                            parseError = True
                        Else
                            parms.ExpirationDate = New DateTime(BitConverter.ToInt64(bytes, 0))
                        End If
                    End If

                    ' The workstation ID is read only for PcLicense keys, matching the field that
                    ' Serialize writes only for that type.
                    If (Not parseError) AndAlso parms.KeyType = ActivationKeyType.PcLicense Then
                        bytes = New Byte(3) {}
                        If stream.Read(bytes, 0, 4) >= 4 Then
                            length = BitConverter.ToInt32(bytes, 0)
                        End If
                        If length > 0 Then
                            bytes = New Byte(length - 1) {}
                            If stream.Read(bytes, 0, length) < length Then
                                parms.ErrorText = msg
                                parseError = True
                            Else
                                parms.WorkstationID = Encoding.ASCII.GetString(bytes)
                            End If
                        End If
                    End If

                    ' Valid is set only on this path. The Catch and Case Else branches leave it at
                    ' whatever ActivationParms starts with.
                    parms.Valid = Not parseError
                Catch ex As Exception
                    parms.ErrorText = ex.Message
                End Try
            Case ActivationKeyType.PurchaseBlock
                Try
                    bytes = New Byte(3) {}
                    ' Purchase block layout is the controller ID then the block number, each a
                    ' 4-byte integer, with the same short-read checks as above.
                    If stream.Read(bytes, 0, 4) < 4 Then
                        parms.ErrorText = msg
                        parseError = True
                    Else
                        parms.ControllerID = BitConverter.ToInt32(bytes, 0)
                    End If

                    If (Not parseError) Then
                        bytes = New Byte(3) {}
                        If stream.Read(bytes, 0, 4) < 4 Then
                            parms.ErrorText = msg
                            parseError = True
                        Else
                            parms.BlockNumber = BitConverter.ToInt32(bytes, 0)
                        End If
                    End If

                    parms.Valid = Not parseError
                Catch ex2 As Exception

                End Try
            Case Else
                ' Reached for any type byte other than the three handled above, including types
                ' that the first GenerateActivationKey overload lets through with only a header.
                parms.ErrorText = ml_string(42, "Invalid key type.")
        End Select
        DeSerialize = parms
    End Function

    Private Shared Function Encrypt(ByVal stream As MemoryStream) As String
        Dim electronicCodeBook As String

        electronicCodeBook = Encoding.ASCII.GetString(stream.ToArray())
        ' The serialized bytes are Base64-encoded so that CryptographyUtils receives text. For
        ' example, 19 bytes become 28 characters: 7 groups of up to 3 bytes, 4 characters each.
        electronicCodeBook = Convert.ToBase64String(stream.ToArray())
        ' A new TripleDES helper is built per call from the shared key and IV, so the calling
        ' public method must already have set them.
        Dim cu As New CryptographyUtils(CryptographyUtils.EncryptionType.TripleDES, _desKey, _desIV)
        Encrypt = cu.Encrypt(electronicCodeBook)

    End Function

    Private Shared Function Decrypt(ByVal encryptedString As String) As String
        Dim cu As New CryptographyUtils(CryptographyUtils.EncryptionType.TripleDES, _desKey, _desIV)
        ' Uses the same shared key and IV as Encrypt. The result is the Base64 text that ParseKey
        ' decodes.
        Decrypt = cu.Decrypt(encryptedString)
    End Function

    Private Shared Function GenerateCompanyNameHash(ByVal companyName As String) As String
        ' For example, "Acme" hashes "ACME" + SPECIALDATA + "acme", so names differing only in
        ' case give the same hash. The trailing ToUpper leaves the hex unchanged, since
        ' GenerateMD5Key already emits uppercase.
        GenerateCompanyNameHash = GenerateMD5Key(companyName.ToUpper & SPECIALDATA & companyName.ToLower).ToUpper()
    End Function

    Private Shared Function GenerateMD5Key(ByVal data As String) As String
        ' Hashes UTF-8 bytes rather than the ASCII used for key payloads, so non-ASCII characters
        ' change the hash.
        Dim byteSourceText As Byte() = New UTF8Encoding().GetBytes(data)

        Using md5hash As New MD5CryptoServiceProvider
            Dim byteHash As Byte() = md5hash.ComputeHash(byteSourceText)
            Dim sb As New StringBuilder

            ' MD5 gives 16 bytes, and "X2" formats each as two uppercase hex digits (byte 10
            ' becomes "0A"), producing a 32-character string.
            For Each bytHash As Byte In byteHash
                sb.Append(String.Format("{0:X2}", bytHash))
            Next
            Return sb.ToString
        End Using
    End Function

End Class
