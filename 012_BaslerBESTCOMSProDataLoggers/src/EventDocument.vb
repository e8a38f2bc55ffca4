Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.ConfigSettings

''' <summary>
''' Contains data from an Event Recorder or Data Logger.
''' </summary>
Public Class EventDocument : Implements IEventDocument, IArchiveSerialization


    ''' <summary>
    ''' Written first on save and read first on load. Each load step below branches on the
    ''' stored version, so raising this number needs a matching branch there.
    ''' </summary>
    Private Const CURRENT_VERSION_NUM As Short = 5

    ''' <summary>
    ''' Base class of either BaseERBlockEvent/DlBlockEvent
    ''' </summary>
    Private _event As IEvent

    ''' <summary>
    ''' Local variable of to hold a reference to the source of the 
    ''' file either from the DL / ER
    ''' </summary>
    Private _logType As LoggerType

    Private _pixelPerPt As Single

    ''' <summary>
    ''' Units depend on EventType: seconds for DataLogger, milliseconds for EventRecorder.
    ''' </summary>
    Private _sampleRate As UInteger

    ''' <summary>
    ''' Multiplier applied to the sample rate to get the tick interval for event recorder
    ''' documents. DataLogger documents ignore it.
    ''' </summary>
    Private _tintTime As Single
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.EventDocument")

    ''' <summary>
    ''' Archives below version 3 do not store this value, so the default set here is what
    ''' remains after loading them.
    ''' </summary>
    Sub New()
        ' Set instance-wide default values for older properties, so EventRecords recorded
        ' in BESTCOMS 5.4 - 5.11 will have usable time line values
        _tintTime = UserSettings.Get().Core.TINTusec / 1000.0F
    End Sub

#Region " IEventDocument Interface "

    ''' <summary>
    ''' Returns the waveform values for each channel in this event.
    ''' </summary>
    ''' 
    ReadOnly Property Channels() As IEnumerable(Of IEventChannel) Implements IEventDocument.Channels
        Get
            If _event IsNot Nothing Then
                Return _event.Channels
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the event properties for the document
    ''' </summary>
    ''' 
    ReadOnly Property EventProperties() As String Implements IEventDocument.EventProperties
        Get
            If _event IsNot Nothing Then
                Return _event.EventProperties
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Provide direct access to the event data object
    ''' </summary>
    Friend ReadOnly Property EventData As IEvent
        Get
            Return _event
        End Get
    End Property

    ''' <summary>
    ''' Returns the event type
    ''' </summary>
    ''' 
    Property EventType As IEventDocument.EventDataType Implements IEventDocument.EventType

    ''' <summary>
    ''' Returns the FileNameAndPath
    ''' which was used to populate the data in this document.
    ''' </summary>
    ''' 
    Property FileNameAndPath As String Implements IEventDocument.FileNameAndPath

    ''' <summary>
    ''' TimeSpan based on the SampleRate Units
    ''' Event recorder is msecs
    ''' Data Logger is seconds
    ''' </summary>
    Public ReadOnly Property SampleRate() As TimeSpan Implements IEventDocument.SampleRate
        Get
            ' Any other EventType, such as SSEBlockEvent, gives a zero TimeSpan.
            Dim retVal As TimeSpan = TimeSpan.FromSeconds(0)
            Select Case EventType
                Case IEventDocument.EventDataType.DataLogger
                    retVal = TimeSpan.FromSeconds(_sampleRate)
                Case IEventDocument.EventDataType.EventRecorder
                    retVal = TimeSpan.FromMilliseconds(_sampleRate)
            End Select

            Return retVal
        End Get
    End Property

    ''' <summary>
    ''' Based on the data sample rate this is software calculated number
    ''' to define the time interval between samples
    ''' Event recorder is msecs
    ''' Data Logger is seconds
    ''' </summary>
    Public ReadOnly Property TickInterval() As TimeSpan Implements IEventDocument.TickInterval
        <DebuggerStepThrough>
        Get
            Dim tintTimeVal As Single = _tintTime

            If Me.EventType = IEventDocument.EventDataType.DataLogger Then
                tintTimeVal = 1
            End If

            ' For example, an EventRecorder with _sampleRate 2 and _tintTime 0.5 gives 1 ms,
            ' which is 10,000 ticks. A DataLogger with _sampleRate 5 ignores _tintTime and
            ' gives 5,000 ms.
            Dim ticks As Long = CLng(tintTimeVal * Me.SampleRate().TotalMilliseconds * TimeSpan.TicksPerMillisecond)
            Return TimeSpan.FromTicks(ticks)
        End Get
    End Property

    ''' <summary>
    ''' Based on the data sample rate this is software calculated number
    ''' to define the time interval between samples
    ''' Event recorder is msecs
    ''' Data Logger is seconds
    ''' </summary>
    Public ReadOnly Property TickIntervalMsec() As Double Implements IEventDocument.TickIntervalMsec
        <DebuggerStepThrough>
        Get
            Dim tintTimeVal As Single = _tintTime
            If Me.EventType = IEventDocument.EventDataType.DataLogger Then
                tintTimeVal = 1
            End If

            ' Same result as TickInterval, in milliseconds and without rounding to whole
            ' ticks: 0.5 * 2 ms = 1.0.
            Return tintTimeVal * Me.SampleRate().TotalMilliseconds
        End Get
    End Property


#End Region

#Region " IEvent "

    ''' <summary>
    ''' Returns the logic block name that was used to start the recording
    ''' </summary>
    ''' 
    ReadOnly Property BlockName() As String Implements IEventDocument.BlockName
        <DebuggerStepThrough>
        Get
            ' This and the other pass-through properties below need an opened or loaded event.
            ' Before that _event is Nothing and the call throws.
            Return _event.BlockName
        End Get
    End Property

    ''' <summary>
    ''' Returns a String that is the controller ID
    ''' </summary>
    '''
    Public ReadOnly Property ControllerID As String Implements IEventDocument.ControllerID
        Get
            ' Eight-digit uppercase hex with leading zeros, so 255 becomes "000000FF".
            Return _event.ControllerID.ToString("X8")
        End Get
    End Property


    ''' <summary>
    ''' Returns the name of the controller associated with the document.
    ''' </summary>
    ''' 
    ReadOnly Property ControllerName() As String Implements IEventDocument.ControllerName
        Get
            Return _event.ControllerName
        End Get
    End Property

    ''' <summary>
    ''' Returns the ending date and time for the document
    ''' </summary>
    ''' 
    ReadOnly Property EndTime() As System.DateTime Implements IEventDocument.EndTime
        <DebuggerStepThrough>
        Get
            Return _event.EndTime
        End Get
    End Property

    ''' <summary>
    ''' Returns the name of the event report
    ''' </summary>
    ''' 
    ReadOnly Property FileName As String Implements IEventDocument.FileName
        Get
            Return _event.FileName
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of pre-trigger samples in the event.
    ''' </summary>
    ''' 
    ReadOnly Property PreTriggerSamples() As Integer Implements IEventDocument.PreTriggerSamples
        <DebuggerStepThrough>
        Get
            Return _event.PreTriggerSamples
        End Get
    End Property

    ''' <summary>
    ''' Returns the starting date and time for the document
    ''' </summary>
    ''' 
    ReadOnly Property StartTime() As DateTime Implements IEventDocument.StartTime
        <DebuggerStepThrough>
        Get
            Return _event.StartTime
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of samples in the data
    ''' </summary>
    ''' 
    ReadOnly Property SampleCount() As Integer Implements IEventDocument.SampleCount
        <DebuggerStepThrough>
        Get
            Return _event.TotalSamples
        End Get
    End Property

#End Region

    Function GetChannelCount() As Integer Implements IEventDocument.GetChannelCount
        ' Channels is Nothing until an event has been loaded, so an empty document counts 0
        ' channels.
        If Me.Channels IsNot Nothing Then
            Return Me.Channels.Count
        End If

        Return 0
    End Function

#Region " Document Open / Save "

    ''' <summary>
    ''' Opens a IEventDocument type file and populates the object 
    ''' with the file contents.
    ''' </summary>
    ''' <param name="fileNameAndPath">the full path of the file to be opened.</param>
    ''' <param name="type">event type | dataLogger or eventRecorder</param>
    ''' 
    Public Sub OpenDocument(ByVal fileNameAndPath As String,
                            Optional ByVal type As LoggerType = LoggerType.NA) Implements IEventDocument.OpenDocument
        Using log.VerboseCall()
            ' An empty path or a missing file returns silently and leaves the document
            ' unchanged.
            If (Not String.IsNullOrWhiteSpace(fileNameAndPath)) AndAlso
                (File.Exists(fileNameAndPath)) Then

                ' Set the filpath
                Me.FileNameAndPath = fileNameAndPath

                Dim ext As String = Path.GetExtension(fileNameAndPath).ToLowerInvariant()

                If ext = ".txt" Then
                    ' Open text file, do not use archive serialization
                    OpenTextFile(fileNameAndPath, type)
                    Exit Sub
                End If

                ' FileShare.Read lets other readers keep the file open while it loads.
                Using fs As FileStream = File.Open(fileNameAndPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Dim ar As New Archive(fs, ArchiveOp.Load)
                    Me.Serialize(ar)
                    fs.Close()
                End Using

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Saves the waveforms and event properties to a file.
    ''' </summary>
    ''' <param name="fileNameAndPath">the full path of the file into which to save the data.</param>
    ''' 
    Public Sub SaveDocument(ByVal fileNameAndPath As String) Implements IEventDocument.SaveDocument
        Using log.VerboseCall()
            If (Not String.IsNullOrWhiteSpace(fileNameAndPath)) Then

                Dim ext As String = Path.GetExtension(fileNameAndPath).ToLowerInvariant()
                ' Must agree with the open path so a saved ".txt" reopens as text.
                If (ext = ".txt") Then
                    ' Text/CSV File
                    SaveTextFile(fileNameAndPath)
                    Exit Sub
                End If

                ' FileMode.Create replaces an existing file of the same name.
                Using fs As FileStream = File.Open(fileNameAndPath, FileMode.Create)

                    Dim arch As New Archive(fs, ArchiveOp.Store)
                    Me.Serialize(arch)

                    fs.Flush()
                    fs.Close()
                End Using
            End If
        End Using
    End Sub


    ''' <summary>
    ''' Updates the minimum and maximum values of each channel.
    ''' </summary>
    ''' 
    Private Sub CheckChannelRanges()

        ' Every channel must be an EventChannel, or the cast in the loop throws.
        For Each eventChan As EventChannel In _event.Channels
            eventChan.UpdateMinMax()
        Next

    End Sub

    Private Sub OpenTextFile(ByVal fileNameAndPath As String,
                             Optional ByVal type As LoggerType = LoggerType.NA)
        Using log.VerboseCall()
            ' Kept so SaveTextFile later writes the same kind of event that was read.
            _logType = type
            Select Case type
                Case LoggerType.DataLogger
                    EventType = IEventDocument.EventDataType.DataLogger
                    _event = New DLBlockEvent

                    ' Channel ranges are recomputed only when the text file opened; a file the user
                    ' chose not to read on keeps no channels, so it shows no view (DocumentFactory).
                    If DirectCast(_event, DLBlockEvent).OpenTextFile(fileNameAndPath) Then CheckChannelRanges() Else DirectCast(_event, DLBlockEvent).EventChannels.Clear()
                    _sampleRate = CType(_event, DLBlockEvent).DeltaTime
                Case LoggerType.EventRecorder
                    EventType = IEventDocument.EventDataType.EventRecorder

                    _event = New ERBlockEvent()
                    If DirectCast(_event, ERBlockEvent).OpenTextFile(fileNameAndPath) Then CheckChannelRanges() Else DirectCast(_event, ERBlockEvent).EventChannels.Clear()
                    _sampleRate = CType(_event, ERBlockEvent).DeltaTime

                Case Else
                    ' Text files carry no type marker, so the caller must pass a concrete
                    ' LoggerType. The default -1 ends here.
                    Throw New NotImplementedException()
            End Select
        End Using
    End Sub

    Private Sub SaveTextFile(ByVal fileNameAndPath As String)
        Using log.VerboseCall()
            ' _logType is set only by OpenTextFile or by loading an archive. A document that
            ' did neither throws here.
            Select Case _logType
                Case LoggerType.DataLogger
                    DirectCast(_event, DLBlockEvent).SaveTextFile(fileNameAndPath)
                Case LoggerType.EventRecorder
                    DirectCast(_event, ERBlockEvent).SaveTextFile(fileNameAndPath)
                Case Else
                    Throw New NotImplementedException()
            End Select
        End Using
    End Sub

#End Region

#Region " IArchiveSerialization "

    Friend Overridable Sub Serialize(ByVal ar As Archive) Implements IArchiveSerialization.Serialize
        Using log.VerboseCall
            ar.ThrowIfNull("ar")

            If (ar.IsStoring) Then
                ' The write order must mirror the version 5 load path: version, type, pixels,
                ' rate, tint, channel count, channels, then the event block.
                ar.Write(CURRENT_VERSION_NUM)

                ar.Write(CType(Me._EventType, UInteger))
                ar.Write(_pixelPerPt)
                ar.Write(_sampleRate)
                ar.Write(_tintTime)

                ' Stored so a version 5 load knows how many channels to create.
                ar.Write(Me._event.Channels.Count)

                For Each eventChan As EventChannel In _event.Channels
                    eventChan.Serialize(ar)
                Next

                _event.Serialize(ar)

            Else
                Dim docVersion As Short

                ar.Read(docVersion)

                ' Obsolete values
                Dim pixelPtTemp As UInteger

                ' Set the log type by EventType from version 4 and above
                ' Set the log type to "-1" for everything else
                If (docVersion > 3) Then
                    Dim eventTypeValue As UInteger
                    ar.Read(eventTypeValue)
                    EventType = CType(CInt(eventTypeValue), IEventDocument.EventDataType)

                    Select Case EventType
                        Case IEventDocument.EventDataType.DataLogger
                            _logType = LoggerType.DataLogger
                        Case IEventDocument.EventDataType.EventRecorder
                            _logType = LoggerType.EventRecorder
                        Case Else
                            ' An unknown stored type reaches the NotImplementedException
                            ' below.
                            _logType = LoggerType.NA
                    End Select
                Else
                    ' Legacy support: There were no DataLoggers in BESTCOMS prior to version 4
                    _logType = LoggerType.EventRecorder
                    EventType = IEventDocument.EventDataType.EventRecorder
                End If

                ' The event object must exist before any further reads, because files below
                ' version 5 deserialize it next.
                Select Case _logType
                    Case LoggerType.DataLogger
                        _event = New DLBlockEvent

                    Case LoggerType.EventRecorder
                        _event = New ERBlockEvent

                    Case Else
                        Throw New NotImplementedException($"{_logType} is not valid")
                End Select

                ' Below version 5 the event block came before the document fields. It also
                ' provides the channels that are filled further down.
                If docVersion < 5 Then
                    _event.Serialize(ar)
                End If

                If docVersion < 2 Then
                    ' Old Data collected from the ERUI prior to 4.0

                    Dim userMsecsPerDiv As Single
                    ar.Read(userMsecsPerDiv)
                    ' The old format stored this as an integer. It is widened to Single here.
                    ar.Read(pixelPtTemp)

                    _pixelPerPt = pixelPtTemp

                Else
                    ' Current version 4.0 and higher
                    ar.Read(_pixelPerPt)
                End If

                ar.Read(_sampleRate)

                ' Versions 0 to 2 lack this field, so the constructor default stays.
                If docVersion > 2 Then
                    ar.Read(_tintTime)
                End If

                Dim channelCount As Integer
                ' Read in every version to keep the stream position, but only version 5 and
                ' above use the count.
                ar.Read(channelCount)

                If docVersion < 5 Then
                    ' Older files fill the channels the event block created, in the same
                    ' order, and ignore the stored count.
                    For Each eventChan As EventChannel In _event.Channels
                        eventChan.Serialize(ar)
                    Next

                Else
                    ' Version 5 and above, channels loaded into event.
                    For counter As Integer = 1 To channelCount
                        Dim eventChan As New EventChannel
                        eventChan.Serialize(ar)

                        ' Both event types are assumed to derive from BaseEvent here.
                        DirectCast(_event, BaseEvent).EventChannels.Add(eventChan)
                    Next
                End If


                ' Version 5 and above store the event block after the channels, matching the
                ' save order.
                If docVersion >= 5 Then
                    ' Load new event format.
                    _event.Serialize(ar)
                End If

                ' Minimum and maximum values are not read from the file. They are recomputed
                ' from the loaded samples.
                CheckChannelRanges()

            End If
        End Using
    End Sub

#End Region

#Region "Dispose"

    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
            End If
        End If
        disposedValue = True
    End Sub

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
