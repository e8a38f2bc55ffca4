' Reads and writes one data-logger event through an Archive as a fixed sequence of fields that
' starts with a format version number. Serialize always writes version 6, but it reads versions 1
' through 6: each later field is read only when the stored version is high enough, and defaults
' fill the rest. After the shared header fields come the samples, in one of two layouts.
' Fixed-format events let each EventChannel store its own block, and the others go through
' SerializeBinaryData as rows. The reading branch must consume exactly the fields the writing
' branch produces, in the same order.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Friend Class DLBlockEvent
    Inherits BaseEvent

    ' Stored with the archive. A fixed-format event keeps each channel's samples in one block;
    ' otherwise the samples are stored row by row with a time stamp.
    Private _isDynamic As Boolean
    ''' <summary>
    ''' Set to True on load for archives older than version 5, because those have no flag and use
    ''' the per-channel layout.
    ''' </summary>
    Private _isFixedDataFormat As Boolean

    Public Sub New()
        MyBase.New()

        ' Assigns the log field a logger named for this type, and both serialization methods write
        ' through it.
        log = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.DLBlockEvent")
    End Sub

    Protected Overrides ReadOnly Property FILE_HEADER() As String
        Get
            Return "Data Logged: "
        End Get
    End Property

    Protected Overrides ReadOnly Property MESSAGEBOX_CAPTION() As String
        Get
            Return ml_string(135, "Loading DataLog...")
        End Get
    End Property

    ''' <summary>
    ''' Handles the row layout: UTF-8 DATA_HEADER bytes, UTF-8 NUM_CHANNELS_HEADER bytes, the
    ''' channel count, then per sample a UInt32 time stamp followed by one Single per channel in
    ''' channel order. The headers carry no length prefix, so loading reads back as many bytes as
    ''' each header encodes to.
    ''' </summary>
    Private Sub SerializeBinaryData(ByVal ar As Archive)
        If ar.IsStoring Then
            Dim data() As Byte = StringUtils.UTF8StringToByteArray(DATA_HEADER)
            ar.Write(data)

            data = StringUtils.UTF8StringToByteArray(NUM_CHANNELS_HEADER)
            ar.Write(data)
            ar.Write(Me.ChannelCount)

            If (Me.Channels IsNot Nothing) Then
                ' The row count comes from channel 0, so every channel is expected to hold at
                ' least that many samples.
                Dim samplesPerChannel As Integer = Me.Channels(0).ChannelData.Count

                If (Me.TimeStamps.Count = 0) Then
                    ' Populate the TimeStamps collection if it is empty
                    Dim deltaTspan As TimeSpan = TimeSpan.FromSeconds(CDbl(Me.DeltaTime))
                    Dim timestamp As DateTime = Me.StartTime
                    For i As Integer = 0 To samplesPerChannel - 1
                        Me.TimeStamps.Add(System.Convert.ToUInt32(DateTimeUtils.ToUnixtime(timestamp)))
                        timestamp += deltaTspan
                    Next
                End If

                For n As Integer = 0 To samplesPerChannel - 1

                    ar.Write(Me.TimeStamps.Item(n))

                    For Each channel As EventChannel In Me.Channels
                        ar.Write(channel.ChannelData(n))
                    Next

                Next
            End If
        Else
            Try
                Dim dataLength As Integer = StringUtils.UTF8StringToByteArray(DATA_HEADER).Count
                Dim data As Byte() = New Byte(dataLength) {}
                ar.Read(data, dataLength)
                Dim dataHeaderString As String = StringUtils.ConvertUTF8ArrayToString(data)

                ' If either header text does not match, the method returns without reading samples
                ' and without raising an error.
                If (dataHeaderString = DATA_HEADER) Then
                    dataLength = StringUtils.UTF8StringToByteArray(NUM_CHANNELS_HEADER).Count
                    data = New Byte(dataLength) {}
                    ar.Read(data, dataLength)
                    Dim numChannelsHeaderString As String = StringUtils.ConvertUTF8ArrayToString(data)

                    If (numChannelsHeaderString = NUM_CHANNELS_HEADER) Then
                        ' This count overwrites the ChannelCount that Serialize read earlier.
                        ar.Read(Me.ChannelCount)
                        ' Reset the number of samples 
                        Me.TotalSamples = 0

                        ' Each row appends one time stamp and one value to every channel already
                        ' in Channels, and it adds one to TotalSamples. No channels are created
                        ' here.
                        While Not EndOfStream(ar)
                            Me.TimeStamps.Add(ar.Read(Of UInt32))

                            For Each evChannel As EventChannel In Me.Channels
                                evChannel.Add(ar.Read(Of Single))
                            Next evChannel

                            Me.TotalSamples += 1
                        End While
                    End If
                End If
            Catch ex As Exception
                ' The error is logged and then rethrown, so the caller still sees the failure.
                log.Error(ex)
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A stream that cannot seek counts as ended, so no rows are read from it.
    ''' </summary>
    Private Shared Function EndOfStream(ByVal ar As Archive) As Boolean
        If (ar.BaseStream.CanSeek()) Then
            Return ar.BaseStream.Position >= (ar.BaseStream.Length - 1)
        Else
            Return True
        End If
    End Function

    Friend Overrides Sub Serialize(ByVal ar As Archive)
        Using log.VerboseCall()
            ar.ThrowIfNull("ar")

            If (ar.IsStoring()) Then
                ' Format version for the layout written below. The reading branch accepts this
                ' version and every earlier one.
                ar.Write(CShort(6))
                ar.Write(Me.BlockName)
                ar.Write(Me.ControllerName)
                ar.Write(Me.ControllerID)
                ar.Write(Me.TimeFraction)
                ' Trailing NUL characters are stripped from the file name both when writing and
                ' when reading.
                ar.Write(Me.FileName.TrimEnd(Chr(0)))

                Dim tu As New TimeUtils()
                tu.Time = Me.StartTime
                tu.Serialize(ar)

                Me.InputNames.Serialize(ar)
                Me.InputTypes.Serialize(ar)
                Me.AssignedBlockNames.Serialize(ar)
                Me.AssignedOutputNames.Serialize(ar)
                Me.InputAssignments.Serialize(ar)
                ar.Write(Me.DeltaTime)
                ar.Write(Me.ChannelCount)
                ar.Write(Me.TotalSamples)
                ' Flags are stored as Int32. CInt(True) is -1, and the loader treats any non-zero
                ' value as True.
                ar.Write(CInt(Me._isDynamic))
                ar.Write(CInt(Me._isFixedDataFormat))

                If (Me._isFixedDataFormat) Then
                    For in_i As Integer = 0 To Me.ChannelCount - 1
                        Dim channel As EventChannel = DirectCast(Me.Channels(in_i), EventChannel)
                        channel.SerializeChannelData(ar)
                    Next
                Else
                    SerializeBinaryData(ar)
                End If
            Else
                Dim version As Int16
                ar.Read(version)
                ar.Read(Me.BlockName)

                ' Version gates: ControllerName, TimeFraction and FileName need version 3 or
                ' later, and ControllerID needs version 2.
                If version >= 3 Then
                    ar.Read(Me.ControllerName)
                End If

                If version >= 2 Then
                    ar.Read(Me.ControllerID)
                End If

                If version >= 3 Then
                    ar.Read(Me.TimeFraction)
                    Dim tempFileName As String = String.Empty
                    ar.Read(tempFileName)
                    Me.FileName = tempFileName.TrimEnd(Chr(0))
                End If

                If (version >= 6) Then
                    Dim tu As New TimeUtils()
                    tu.Serialize(ar)
                    Me.StartTime = tu.Time
                Else
                    ' Before version 6, the start time is stored as a DateTime followed by a
                    ' separate Int16 millisecond part.
                    ar.Read(Me.StartTime)

                    ' A start time earlier than 1970 is replaced by the epoch.
                    If (Me.StartTime < CDate("1/1/1970")) Then
                        Me.StartTime = New DateTime(1970, 1, 1, 0, 0, 0, 0).ToUniversalTime()
                    End If

                    Dim time_ms As Int16
                    ar.Read(time_ms)

                    ' Clamps the milliseconds to 0..999. For example, 1200 becomes 999 and -5
                    ' becomes 0.
                    time_ms = Math.Max(time_ms, CType(0, Int16))
                    time_ms = Math.Min(time_ms, CType(999, Int16))

                    Me.StartTime = Me.StartTime.AddMilliseconds(time_ms)
                    Me.StartTime = DateTime.SpecifyKind(Me.StartTime, DateTimeKind.Utc)
                End If

                Me.InputNames.Serialize(ar)
                Me.InputTypes.Serialize(ar)
                Me.AssignedBlockNames.Serialize(ar)
                Me.AssignedOutputNames.Serialize(ar)
                Me.InputAssignments.Serialize(ar)
                ar.Read(Me.DeltaTime)
                ar.Read(Me.ChannelCount)
                ar.Read(Me.TotalSamples)

                Dim tempDynamic As Integer
                If (version >= 4) Then
                    ar.Read(tempDynamic)
                    Me._isDynamic = (tempDynamic <> 0)
                Else
                    Me._isDynamic = False
                End If

                ' Only version 4 stored a time-stamp collection at this point.
                If (version = 4) Then
                    Me.TimeStamps.Serialize(ar)
                End If

                Dim isFixedDataFormat As Integer
                If (version >= 5) Then
                    ar.Read(isFixedDataFormat)
                    Me._isFixedDataFormat = (isFixedDataFormat <> 0)
                Else
                    Me._isFixedDataFormat = True
                End If

                ' The row layout exists only from version 5 on, when the flag is off.
                If (version >= 5 AndAlso (Not _isFixedDataFormat)) Then
                    SerializeBinaryData(ar)
                Else
                    ' Initialize the event channels
                    If (Me.Channels Is Nothing) Then
                        For in_i As Integer = 0 To Me.ChannelCount - 1
                            Dim channel As New EventChannel()
                            channel.SerializeChannelData(ar)
                            Me.EventChannels.Add(channel)
                        Next
                    Else
                        For in_i As Integer = 0 To Me.ChannelCount - 1
                            Dim channel As EventChannel = DirectCast(Me.Channels(in_i), EventChannel)
                            channel.SerializeChannelData(ar)
                        Next
                    End If
                End If
            End If
        End Using
    End Sub
End Class
