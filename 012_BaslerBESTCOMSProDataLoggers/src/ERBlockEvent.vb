' Reads and writes one event-recorder event through an Archive as a version-prefixed sequence of
' fields. Serialize always writes version 5, but it reads versions 1 through 5, skipping fields
' the stored version lacks. Unlike DLBlockEvent, it also records PreTriggerSamples and always
' stores samples as one block per channel. Loading must consume fields in exactly the order the
' writing branch emits them.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Friend Class ERBlockEvent
    Inherits BaseEvent

    Public Sub New()
        MyBase.New()

        log = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.ERBlockEvent")
    End Sub

    Protected Overrides ReadOnly Property FILE_HEADER() As String
        Get
            Return "Triggered: "
        End Get
    End Property

    Protected Overrides ReadOnly Property MESSAGEBOX_CAPTION() As String
        Get
            Return ml_string(146, "Loading Event Recorder...")
        End Get
    End Property

    Friend Overrides Sub Serialize(ByVal ar As Archive)
        Using log.VerboseCall()
            ar.ThrowIfNull("ar")

            If (ar.IsStoring()) Then
                ' Format version written. The loader understands this version and every earlier
                ' one.
                ar.Write(CShort(5))
                ar.Write(Me.BlockName)
                ar.Write(Me.ControllerName)
                ar.Write(Me.ControllerID)
                ar.Write(Me.TimeFraction)
                ' Trailing NUL characters are removed before writing, and again after reading.
                ar.Write(Me.FileName.TrimEnd(Chr(0)))

                ' From version 5 on, TimeUtils carries the start time.
                Dim tu As New TimeUtils()
                tu.Time = Me.StartTime
                tu.Serialize(ar)

                Me.InputNames.Serialize(ar)
                Me.InputTypes.Serialize(ar)
                Me.AssignedBlockNames.Serialize(ar)
                Me.AssignedOutputNames.Serialize(ar)
                Me.InputAssignments.Serialize(ar)
                ar.Write(Me.PreTriggerSamples)
                ar.Write(Me.DeltaTime)
                ar.Write(Me.ChannelCount)
                ar.Write(Me.TotalSamples)

                ' Writes one block per channel, so Channels must hold at least ChannelCount
                ' entries.
                For in_i As Integer = 0 To Me.ChannelCount - 1
                    Dim channel As EventChannel = DirectCast(Me.Channels(in_i), EventChannel)
                    channel.SerializeChannelData(ar)
                Next
            Else
                Dim version As Int16
                ar.Read(version)
                ar.Read(Me.BlockName)

                ' ControllerName and FileName appear only from version 4 on. TimeFraction appears
                ' from version 3 and ControllerID from version 2.
                If version >= 4 Then
                    ar.Read(Me.ControllerName)
                End If

                If version >= 2 Then
                    ar.Read(Me.ControllerID)
                End If

                If version >= 3 Then
                    ar.Read(Me.TimeFraction)
                End If

                If version >= 4 Then
                    Dim tempFileName As String = String.Empty
                    ar.Read(tempFileName)
                    Me.FileName = tempFileName.TrimEnd(Chr(0))
                End If

                If version >= 5 Then
                    Dim tu As New TimeUtils()
                    tu.Serialize(ar)
                    Me.StartTime = tu.Time
                Else
                    ' Older archives store a DateTime followed by a separate Int16 millisecond
                    ' part.
                    ar.Read(Me.StartTime)

                    ' Start times before 1970 are replaced with the epoch.
                    If (Me.StartTime < CDate("1/1/1970")) Then
                        Me.StartTime = New DateTime(1970, 1, 1, 0, 0, 0, 0).ToUniversalTime()
                    End If

                    Dim time_ms As Int16
                    ar.Read(time_ms)

                    ' Milliseconds are clamped to 0..999. For example, 1500 becomes 999.
                    time_ms = Math.Max(time_ms, CType(0, Int16))
                    time_ms = Math.Min(time_ms, CType(999, Int16))

                    Me.StartTime = Me.StartTime.AddMilliseconds(time_ms)
                    ' The result is marked as UTC.
                    Me.StartTime = DateTime.SpecifyKind(Me.StartTime, DateTimeKind.Utc)
                End If

                Me.InputNames.Serialize(ar)
                Me.InputTypes.Serialize(ar)
                Me.AssignedBlockNames.Serialize(ar)
                Me.AssignedOutputNames.Serialize(ar)
                Me.InputAssignments.Serialize(ar)
                ' PreTriggerSamples sits between the input tables and DeltaTime in every version.
                ar.Read(Me.PreTriggerSamples)
                ar.Read(Me.DeltaTime)
                ar.Read(Me.ChannelCount)
                ar.Read(Me.TotalSamples)

                ' With no existing channels, new ones are read and appended to EventChannels.
                ' Otherwise each existing channel is overwritten from the archive.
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
        End Using
    End Sub
End Class
