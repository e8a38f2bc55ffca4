' Describes a recorded event as header data (block, controller, file, time range, sample counts)
' plus a sequence of channels. Each channel exposes its samples as Single values along with min,
' max, vertical scale and visibility. Events inherit archive serialization.
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Public Interface IEvent
   Inherits IArchiveSerialization

   ReadOnly Property Channels() As IEnumerable(Of IEventChannel)
   ReadOnly Property EventProperties() As String
   Property BlockName() As String
   Property ControllerID() As UInt32
   Property ControllerName() As String
   Property FileName() As String
   Property StartTime() As Date
   Property EndTime() As Date
   Property TotalSamples() As Integer
   Property PreTriggerSamples() As Integer

End Interface

''' <summary>
''' Color is the only member that callers can set; all other channel data is read-only.
''' </summary>
Public Interface IEventChannel
   Property Color() As Color
   ReadOnly Property AssignedBlockName() As String
   ReadOnly Property AssignedOutputName() As String
   ReadOnly Property ChannelData() As IEnumerable(Of Single)
   ReadOnly Property ChannelName() As String
   ReadOnly Property MaxValue() As Single
   ReadOnly Property MinValue() As Single
   ReadOnly Property VerticalScale() As Single
   ReadOnly Property Visible() As Boolean
End Interface
