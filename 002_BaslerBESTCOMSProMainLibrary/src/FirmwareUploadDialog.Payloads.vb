' Builds the byte payloads that the firmware upload dialog sends through the
' IFileOperationsPayload contract. InitializePayload starts with a single byte of 1 and then
' carries the file size. DataPacketPayload starts with a packet ID and then carries the packet
' bytes. Both turn their Integer into eight hex digits before handing it to
' BinaryUtils.HexToByteArray, and only the public constructors set Valid to True.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications
Imports ICSharpCode.SharpZipLib.Core

Friend Class FirmwareUploadDialog

    Private Class InitializePayload
        Implements IFileOperationsPayload
        ''' <summary>
        ''' A size of 4096 formats as "1000" and pads to "00001000". A negative size formats as its
        ''' eight-digit two's-complement hex, so the padding changes nothing. The most significant
        ''' digit always comes first.
        ''' </summary>
        Friend Sub New(fileSize As Integer)
            _Payload.Add(1)
            Dim result As Integer
            _Payload.AddRange(BinaryUtils.HexToByteArray(fileSize.ToString("X").PadLeft(8, "0"c), result))

            _Valid = True
        End Sub

        ''' <summary>
        ''' Built this way, the payload stays empty and Valid stays False.
        ''' </summary>
        Private Sub New()

        End Sub

        Friend ReadOnly Property Payload() As List(Of Byte) Implements IFileOperationsPayload.Payload
            Get
                ' Returns the live list rather than a copy, so changes made by the caller change
                ' this payload.
                Return _Payload
            End Get
        End Property

        Friend ReadOnly Property PayloadByteCount() As Integer Implements IFileOperationsPayload.PayloadByteCount
            Get
                Return _Payload.Count
            End Get
        End Property

        Friend ReadOnly Property Valid() As Boolean Implements IFileOperationsPayload.Valid
            Get
                Return _Valid
            End Get
        End Property

        Private _Payload As New List(Of Byte)
        Private _Valid As Boolean

    End Class

    Private Class DataPacketPayload
        Implements IFileOperationsPayload

        ''' <param name="PacketID">Ranging from 0x00000000 to 0xFFFFFFFF</param>
        ''' <param name="_Packet">Max number of bytes that can fit in a packet of length size</param>
        Friend Sub New(PacketID As Integer, ByVal _Packet As List(Of Byte))
            ' _Packet must not be Nothing, because AddRange throws ArgumentNullException on a null
            ' collection.
            Dim result As Integer
            ' The ID is padded to eight digits in the same way as the file size: PacketID 5
            ' becomes "00000005" and goes ahead of the packet bytes.
            _Payload.AddRange(BinaryUtils.HexToByteArray(PacketID.ToString("X").PadLeft(8, "0"c), result))
            _Payload.AddRange(_Packet)
            _Valid = True
        End Sub

        Private Sub New()

        End Sub

        Friend ReadOnly Property Payload() As List(Of Byte) Implements IFileOperationsPayload.Payload
            Get
                Return _Payload
            End Get
        End Property

        ''' <summary>
        ''' The count covers the ID bytes plus the packet bytes.
        ''' </summary>
        Public ReadOnly Property PayloadByteCount() As Integer Implements IFileOperationsPayload.PayloadByteCount
            Get
                Return _Payload.Count
            End Get
        End Property

        Friend ReadOnly Property Valid() As Boolean Implements IFileOperationsPayload.Valid
            Get
                Return _Valid
            End Get
        End Property

        Private _Payload As New List(Of Byte)
        Private _Valid As Boolean
    End Class

End Class
