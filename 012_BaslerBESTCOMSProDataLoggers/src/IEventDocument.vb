' Describes a disposable, archive-serializable event document that is opened from a file path and
' saved to one. It exposes the event header, channels, sample timing and a settable event type.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Public Interface IEventDocument
   Inherits IArchiveSerialization, IDisposable

   ''' <summary>
   ''' If the caller leaves out the type, LoggerType.NA is passed.
   ''' </summary>
   Sub OpenDocument(ByVal fileNameAndPath As String, Optional ByVal type As LoggerType = LoggerType.NA)
   Sub SaveDocument(ByVal fileNameAndPath As String)
   Function GetChannelCount() As Integer

   ReadOnly Property BlockName() As String
   ReadOnly Property Channels() As IEnumerable(Of IEventChannel)
   ''' <summary>
   ''' This is a String, while IEvent.ControllerID is UInt32, so moving the value between the two
   ''' types needs a conversion.
   ''' </summary>
   ReadOnly Property ControllerID() As String
   ReadOnly Property ControllerName() As String
   ReadOnly Property EndTime() As Date
   ReadOnly Property EventProperties() As String
   Property EventType() As EventDataType
   ReadOnly Property FileName() As String
   Property FileNameAndPath() As String
   ReadOnly Property PreTriggerSamples() As Integer
   ReadOnly Property SampleCount() As Integer
   ReadOnly Property SampleRate() As TimeSpan
   ReadOnly Property StartTime() As Date
   ReadOnly Property TickInterval() As TimeSpan
   ReadOnly Property TickIntervalMsec() As Double

   ''' <summary>
   ''' The type is backed by Integer, so an unset value is 0, which is UndefinedEvent; each other
   ''' listed code is a distinct nonzero value.
   ''' </summary>
   Enum EventDataType As Integer
      UndefinedEvent = 0
      EventRecorder = &H4552
      DataLogger = &H444C
      SSEBlockEvent = &H5345
      FaultWaveform = &H4657
      SequenceOfEvents = &H534F
      ' ScreenLibrary (014): the frequency response (SSE) record under the device's name.
      POST_EVNT_HD = SSEBlockEvent
   End Enum

End Interface
