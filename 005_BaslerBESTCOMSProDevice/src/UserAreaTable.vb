' Reads the device's user area between StartAddress and EndAddress in chunks and sorts its bytes
' into typed records: block positions, block connections, block info, port input and output info,
' and comments. It also takes a palette size from the first 8 bytes. Load(token) is the working
' entry point; the other Load overloads and Parse throw. In each chunk, every record type's
' validity check is tried in turn at the current offset. The first match is parsed, and both the
' buffer offset and the device address advance by its size. Results are appended to lazily created
' lists exposed through Friend properties.
Imports System.Drawing
Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

Class UserAreaTable
    Inherits BaseDeviceTable
    ''' <summary>
    ''' Maximum bytes requested per device read. The final chunk is shorter when less than this
    ''' remains before EndAddress.
    ''' </summary>
    Const USER_AREA_READ_SIZE As Integer = 2400
    Const USER_AREA_TERMINATOR As Byte = &HFF
    Const USER_AREA_TERMINATOR_SIZE As Integer = 4

    ' user area private members
    Private _paletteSize As Size
    ''' <summary>
    ''' These lists are created on first access and only appended to. Nothing in this class clears
    ''' them, so a second upload adds to the first upload's records.
    ''' </summary>
    Private _blockPositionList As List(Of BlockPosition)
    Private _blockConnectionList As List(Of BlockConnection)
    Private _blockInfoList As List(Of BlockInfo)
    Private _lastAddress As UInteger
    Private _portInfoList As List(Of ConnectionInfo)
    Private _commentList As List(Of CommentInfo)

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.UserAreaTable")

    Public ReadOnly Property PaletteSize() As Size
        Get
            Return _paletteSize
        End Get
    End Property

    Friend ReadOnly Property BlockPositionList() As List(Of BlockPosition)
        Get
            If _blockPositionList Is Nothing Then
                _blockPositionList = New List(Of BlockPosition)()
            End If
            Return (_blockPositionList)
        End Get
    End Property

    Friend ReadOnly Property ConnectionList() As List(Of BlockConnection)
        Get
            If _blockConnectionList Is Nothing Then
                _blockConnectionList = New List(Of BlockConnection)()
            End If
            Return (_blockConnectionList)
        End Get
    End Property

    Friend ReadOnly Property BlockInfoList() As List(Of BlockInfo)
        Get
            If _blockInfoList Is Nothing Then
                _blockInfoList = New List(Of BlockInfo)()
            End If
            Return (_blockInfoList)
        End Get
    End Property

    Friend ReadOnly Property PortInfoList() As List(Of ConnectionInfo)
        Get
            If _portInfoList Is Nothing Then
                _portInfoList = New List(Of ConnectionInfo)()
            End If
            Return (_portInfoList)
        End Get
    End Property

    Friend ReadOnly Property CommentList() As List(Of CommentInfo)
        Get
            If _commentList Is Nothing Then
                _commentList = New List(Of CommentInfo)()
            End If
            Return (_commentList)
        End Get
    End Property

    ''' <summary>
    ''' Set only when an unrecognised byte or a chunk that parses nothing ends parsing;
    ''' otherwise it keeps its previous value.
    ''' </summary>
    Friend ReadOnly Property LastAddress() As UInteger
        Get
            Return _lastAddress
        End Get
    End Property

    ''' <summary>
    ''' The only Load overload that uploads data. Cancellation is checked once per chunk and
    ''' surfaces as an OperationCanceledException.
    ''' </summary>
    Public Overloads Function Load(token As CancellationToken) As Boolean
        Return Me.UploadUserArea(token)
    End Function

    Public Overrides Function Load() As Boolean
        Throw New NotImplementedException("UserAreaTable::Load cannot be used")
    End Function
    Public Overrides Function Load(startAddress As UInteger) As Boolean
        Throw New NotImplementedException("UserAreaTable::Load cannot be used")
    End Function
    Public Overrides Function Load(startAddress As UInteger, byteCount As Integer) As Boolean
        Throw New NotImplementedException("UserAreaTable::Load cannot be used")
    End Function

    ''' <summary>
    ''' parses the data list into the corresponding member variables
    ''' </summary>
    ''' <param name="dataList"> containts raw data from the device</param>
    Private Function Parse(dataList As List(Of Byte)) As Boolean
        Throw New NotImplementedException("UserAreaTable::Parse cannot be used")
    End Function

    ''' <summary>
    ''' Returns True whenever it finishes without throwing. A short read raises
    ''' UploadTableOfTablesException. Parsing stops on an unrecognised byte, on a connection that
    ''' fails to parse, or on a chunk that yields no progress.
    ''' </summary>
    Private Function UploadUserArea(token As System.Threading.CancellationToken) As Boolean
        Using log.VerboseCall()
            Dim physicalAddress As UInteger = Me.StartAddress
            Dim requestBytes As Integer = USER_AREA_READ_SIZE
            Dim first As Boolean = True
            ' Holds the number of the most recent BlockPosition, so each connection is tied to the
            ' block parsed before it. It is -1 until the first block is seen.
            Dim blockNumber As Short = -1

            While (physicalAddress < Me.EndAddress)
                Dim bufferOffset As Integer = 0
                Dim exitFlag As Boolean = True
                ' Example: with 5000 bytes between the two addresses, the first request is 2400
                ' bytes. If parsing stops at offset 2285, the next read starts 2285 bytes in and
                ' again asks for 2400, the smaller of that limit and the 2715 bytes left.
                requestBytes = Me.EndAddress - physicalAddress
                If (requestBytes > USER_AREA_READ_SIZE) Then
                    requestBytes = USER_AREA_READ_SIZE
                End If

                token.ThrowIfCancellationRequested()
                LogMessage(String.Format("ReadMemory({0}, {1} bytes)", physicalAddress.ToString("X"), requestBytes))
                Dim globalBuffer As DeviceReadData = Me.Connection.ReadDevice(physicalAddress, requestBytes)
                If globalBuffer.Count <> requestBytes Then
                    Throw New UploadTableOfTablesException()
                End If

                'The first 8 user area bytes is dwg palette size
                If (first) Then
                    Dim x As Integer = globalBuffer.ReadInt32(0, True)
                    Dim y As Integer = globalBuffer.ReadInt32(4, True)
                    Me.ValidatePaletteSize(x, y)
                    first = False
                    bufferOffset += 8
                    physicalAddress += 8
                End If

                ' The last 120 bytes of each chunk are left unparsed so a record is never cut at
                ' the chunk's end. Because physicalAddress moves only past parsed bytes, the next
                ' read starts at that tail. A chunk of 120 bytes or fewer runs no iterations.
                While (bufferOffset < (globalBuffer.Count - 120))
                    ' Block positions are tested first and have a fixed size of 8 bytes.
                    If BlockPosition.Isvalid(globalBuffer, bufferOffset) Then
                        Dim pos As New BlockPosition()
                        pos.Parse(globalBuffer, bufferOffset, physicalAddress)
                        Me.BlockPositionList.Add(pos)
                        blockNumber = pos.BlockNumber
                        Me.LogMessage(String.Format("Block {0}, IsVisible={1} at {2}", pos.BlockNumber, pos.IsVisible(), physicalAddress.ToString("X")))
                        bufferOffset += 8
                        physicalAddress += 8
                        Continue While
                    End If

                    If BlockConnection.IsValid(globalBuffer, bufferOffset) Then
                        Dim connection As BlockConnection = BlockConnection.Parse(globalBuffer, physicalAddress, bufferOffset, blockNumber)
                        If connection IsNot Nothing Then
                            Me.ConnectionList.Add(connection)
                            Me.LogMessage(String.Format("Input connection Block {0}, port {1} at {2}", connection.BlockNumber, connection.PortNumber, physicalAddress.ToString("X")))
                            bufferOffset += connection.StructureSize
                            physicalAddress += connection.StructureSize
                            Continue While
                        Else
                            ' A recognised connection that fails to parse ends the whole upload,
                            ' not just this chunk.
                            exitFlag = False
                            Exit While
                        End If
                    End If

                    If BlockInfo.IsValid(globalBuffer, bufferOffset) Then
                        Dim info = BlockInfo.Parse(globalBuffer, physicalAddress, bufferOffset)
                        Me.BlockInfoList.Add(info)
                        Me.LogMessage(String.Format("BlockInfo for block {0} at {1}. StructureSize {2}.  Info= {3}", info.BlockNumber, physicalAddress.ToString("X"), info.StructureSize, info.Description))
                        bufferOffset += info.StructureSize
                        physicalAddress += info.StructureSize

                    ElseIf ConnectionInfo.IsValidInputInfo(globalBuffer, bufferOffset) Then
                        Dim info = ConnectionInfo.Parse(globalBuffer, bufferOffset, physicalAddress)
                        Me.PortInfoList.Add(info)
                        Me.LogMessage(String.Format("InputInfo for block {0}, port {1} at {2} = {3}", info.BlockNumber, info.PortNumber, physicalAddress.ToString("X"), info.Description))
                        bufferOffset += info.RecordSize
                        physicalAddress += info.RecordSize

                    ElseIf ConnectionInfo.IsValidOutputInfo(globalBuffer, bufferOffset) Then
                        Dim info = ConnectionInfo.Parse(globalBuffer, bufferOffset, physicalAddress)
                        Me.PortInfoList.Add(info)
                        Me.LogMessage(String.Format("OutputInfo for block {0}, port {1} at {2} = {3}", info.BlockNumber, info.PortNumber, physicalAddress.ToString("X"), info.Description))
                        bufferOffset += info.RecordSize
                        physicalAddress += info.RecordSize

                    ElseIf CommentInfo.Isvalid(globalBuffer, bufferOffset) Then
                        ' If too few bytes remain to be sure the comment fits, the inner loop
                        ' stops with exitFlag still True. The next chunk then starts at this
                        ' comment and reads it again.
                        If (globalBuffer.Count - bufferOffset) <= CommentInfo.GetMaxRecordSize() Then
                            Exit While
                        End If
                        Dim comment = CommentInfo.Parse(globalBuffer, physicalAddress, bufferOffset)
                        Me.CommentList.Add(comment)
                        log.VerboseFormat("CommentInfo: id: {0}.  text: {1}", comment.Id, comment.Text)
                        bufferOffset += comment.RecordSize
                        physicalAddress += comment.RecordSize

                    ElseIf globalBuffer.ReadByte(bufferOffset) = USER_AREA_TERMINATOR Then
                        Me.LogMessage(String.Format("Terminator byte at {0}", physicalAddress.ToString("X")))
                        bufferOffset += 1
                        physicalAddress += 1

                    Else
                        log.Verbose("End of buffer found")
                        exitFlag = False
                        _lastAddress = physicalAddress
                        Exit While
                    End If
                End While
                ' Make additional device reads; a chunk that parses nothing would only be read again
                If bufferOffset = 0 Then _lastAddress = physicalAddress
                ' Exits on a parse stop, or when a chunk advanced nothing, since the same address
                ' would otherwise be read forever.
                If Not exitFlag OrElse bufferOffset = 0 Then
                    Exit While
                End If
            End While
            Return True
        End Using
    End Function

    Private Sub LogMessage(message As String)
    End Sub

    ''' <summary>
    ''' Values outside 0 to 32000 fall back to 1000, each axis separately. For example, (-5, 40000)
    ''' becomes (1000, 1000), while (640, 480) is kept.
    ''' </summary>
    Private Sub ValidatePaletteSize(width As Integer, height As Integer)
        Using log.VerboseCall()
            log.VerboseFormat("palette size: ({0}, {1})", width, height)

            If width < 0 OrElse width > 32000 Then
                width = 1000
            End If
            If height < 0 OrElse height > 32000 Then
                height = 1000
            End If

            Me._paletteSize = New Size(width, height)
        End Using
    End Sub

End Class
