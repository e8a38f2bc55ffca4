Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

''' <summary>
''' Implementers must also provide archive serialization and Dispose; callers own disposal.
''' </summary>
Public Interface IEventDocument
   Inherits IArchiveSerialization, IDisposable

   Sub OpenDocument(ByVal fileNameAndPath As String, Optional ByVal type As LoggerType = LoggerType.InvalidLogger)
   Sub SaveDocument(ByVal fileNameAndPath As String)
   Function GetChannelCount() As Integer

   ''' <summary>
   ''' UndefinedEvent is zero, the default value of an unset EventDataType field.
   ''' </summary>
   Enum EventDataType As Integer
      UndefinedEvent = 0
      EventRecorder = &H4552
      DataLogger = &H444C
      SSEBlockEvent = &H5345
   End Enum

End Interface
