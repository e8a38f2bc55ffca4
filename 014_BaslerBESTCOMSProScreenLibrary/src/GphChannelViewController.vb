' Shows a recorded event (a data logger record, a fault waveform or a sequence of events) in a
' viewer window. Show wraps the incoming events document in the private EventDocument adapter,
' which presents it through IEventDocument and wraps each of its channels in an EventChannel.
' DocumentFactory builds the form from that adapter, and the source document is attached to the
' new form. A FormClosing handler added in Show detaches the document again and then unhooks
' itself. Both adapters are read-through views: nearly every property forwards to the wrapped
' document or ChannelData.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLoggers
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Public Class GphChannelViewController
	Implements IAttentionController, IDisposable

#Region " Construction and Destruction "

	''' <summary>
	''' Kept so FormClosing can detach the view from the same document it was attached to.
	''' </summary>
	Private _doc As IEventsDocument
       Private _view As Form
       Private log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.GphChannelViewController")

       ''' <summary>
       ''' The constructor takes the concrete EventsDocument, so the IEventsDocument passed to Show
       ''' has to be one at runtime.
       ''' </summary>
       Private Class EventDocument
           Implements IEventDocument

           ''' <summary>
           ''' Filled once in the constructor; GetChannelCount, by contrast, reads the wrapped
           ''' document live each time.
           ''' </summary>
           Private _channels As List(Of IEventChannel)
           Private ReadOnly _doc As EventsDocument
           Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.GphChannelViewController.EventDocument")

           Public Sub New(ByVal doc As EventsDocument)
               _doc = doc

               _channels = New List(Of IEventChannel)
               ' Wraps the channels in index order from 0 to count - 1; a document with no
               ' channels gives an empty list.
               For x As Integer = 0 To _doc.GetChannelCount - 1
                   _channels.Add(New EventChannel(_doc.GetChannelData(x)))
               Next
           End Sub

           Public ReadOnly Property BlockName As String Implements IEventDocument.BlockName
               Get
                   Return _doc.EventBlock
               End Get
           End Property

           Public ReadOnly Property Channels As IEnumerable(Of IEventChannel) Implements IEventDocument.Channels
               Get
                   Return _channels
               End Get
           End Property

           Public ReadOnly Property ControllerID As String Implements IEventDocument.ControllerID
               Get
                   Return _doc.ControllerID
               End Get
           End Property

           Public ReadOnly Property ControllerName As String Implements IEventDocument.ControllerName
               Get
                   Throw New NotImplementedException
               End Get
           End Property

           Public ReadOnly Property EndTime As Date Implements IEventDocument.EndTime
               Get
                   Return _doc.EventEndTime
               End Get
           End Property

           Public ReadOnly Property EventProperties As String Implements IEventDocument.EventProperties
               Get
                   Return _doc.DataProperties
               End Get
           End Property

           Public Property EventType As IEventDocument.EventDataType Implements IEventDocument.EventType
               Get
                   ' Fault waveform, sequence-of-events and data logger records map to a viewer type.
                   ' Reading this property for any other event type throws NotSupportedException.
                   Select Case _doc.EventType
                       Case ccTool.EventType.DataLogger
                           Return IEventDocument.EventDataType.DataLogger
                       Case ccTool.EventType.FaultWaveform
                           Return IEventDocument.EventDataType.FaultWaveform
                       Case ccTool.EventType.SequenceOfEvents
                           Return IEventDocument.EventDataType.SequenceOfEvents
                       Case Else
                           Throw New NotSupportedException
                   End Select
               End Get
               Set(ByVal value As IEventDocument.EventDataType)
                   Throw New NotImplementedException
               End Set
           End Property

           Public ReadOnly Property FileName As String Implements IEventDocument.FileName
               Get
                   Return String.Empty
               End Get
           End Property

           Public Property FileNameAndPath As String Implements IEventDocument.FileNameAndPath
               Get
                   Return String.Empty
               End Get
               Set(ByVal value As String)
                   Throw New NotImplementedException
               End Set
           End Property

           Public ReadOnly Property PreTriggerSamples As Integer Implements IEventDocument.PreTriggerSamples
               Get
                   Return _doc.PreTriggerSamples
               End Get
           End Property

           Public ReadOnly Property SampleCount As Integer Implements IEventDocument.SampleCount
               Get
                   Return _doc.SampleCount
               End Get
           End Property

           Public ReadOnly Property SampleRate As TimeSpan Implements IEventDocument.SampleRate
               Get
                   Return _doc.SampleRate
               End Get
           End Property

           Public ReadOnly Property StartTime As Date Implements IEventDocument.StartTime
               Get
                   Return _doc.EventTime
               End Get
           End Property

           Public ReadOnly Property TickInterval As TimeSpan Implements IEventDocument.TickInterval
               Get
                   Return _doc.TickInterval
               End Get
           End Property

           Public ReadOnly Property TickIntervalMsec As Double Implements IEventDocument.TickIntervalMsec
               Get
                   Return _doc.TickIntervalMsec
               End Get
           End Property

           Public Function GetChannelCount() As Integer Implements IEventDocument.GetChannelCount
               Return _doc.GetChannelCount
           End Function

           ''' <summary>
           ''' The Optional type defaults to -1.
           ''' </summary>
           Public Sub OpenDocument(ByVal fileNameAndPath As String, Optional ByVal type As LoggerType = -1) Implements IEventDocument.OpenDocument
               Throw New NotImplementedException
           End Sub

           Public Sub SaveDocument(ByVal fileNameAndPath As String) Implements IEventDocument.SaveDocument
               ' Saves the wrapped document itself, not this adapter.
               FileExport.SaveEventDocument(_doc, fileNameAndPath)
           End Sub

           Public Sub Serialize(ByVal ar As Utilities.ArchiveSerialization.Archive) Implements IEventDocument.Serialize
               Throw New NotImplementedException
           End Sub

#Region " IDisposable Support "
           ' To detect redundant calls
           Private disposedValue As Boolean
           ' IDisposable
           Protected Overridable Sub Dispose(ByVal disposing As Boolean)
               If Not Me.disposedValue Then
                   If disposing Then
                   End If

               End If
               Me.disposedValue = True
           End Sub

#End Region

           Public Sub Dispose() Implements IEventDocument.Dispose
               Dispose(True)
               GC.SuppressFinalize(Me)
           End Sub

       End Class

       ''' <summary>
       ''' A thin wrapper over one ChannelData; every member forwards to it.
       ''' </summary>
       Private Class EventChannel
           Implements IEventChannel

           Private ReadOnly _channel As ChannelData

           Public Sub New(ByVal channel As ChannelData)
               _channel = channel
           End Sub

           Public ReadOnly Property AssignedBlockName As String Implements IEventChannel.AssignedBlockName
               Get
                   Return _channel.AssignedBlockName
               End Get
           End Property

           Public ReadOnly Property AssignedOutputName As String Implements IEventChannel.AssignedOutputName
               Get
                   Return _channel.AssignedOutputName
               End Get
           End Property

           Public ReadOnly Property ChannelData As IEnumerable(Of Single) Implements IEventChannel.ChannelData
               Get
                   ' Returns a fresh list copied from the channel data on each read, so callers
                   ' cannot change the stored samples through it, and each read costs a full copy.
                   Return New List(Of Single)(_channel.Data)
               End Get
           End Property

           Public ReadOnly Property ChannelName As String Implements IEventChannel.ChannelName
               Get
                   Return _channel.Name
               End Get
           End Property

           ''' <summary>
           ''' The one member with a setter; it writes through to the underlying ChannelData, so a
           ''' color change is stored in the document's channel.
           ''' </summary>
           Public Property Color As Color Implements IEventChannel.Color
               Get
                   Return _channel.Color

               End Get
               Set(ByVal value As Color)
                   _channel.Color = value
               End Set
           End Property

           Public ReadOnly Property MaxValue As Single Implements IEventChannel.MaxValue
               Get
                   Return _channel.MaxValue
               End Get
           End Property

           Public ReadOnly Property MinValue As Single Implements IEventChannel.MinValue
               Get
                   Return _channel.MinValue
               End Get
           End Property

           Public ReadOnly Property VerticalScale As Single Implements IEventChannel.VerticalScale
               Get
                   Return _channel.VerticalScale
               End Get
           End Property

           Public ReadOnly Property Visible As Boolean Implements IEventChannel.Visible
               Get
                   Return _channel.Visible
               End Get
           End Property
       End Class

       Public Function Show(ByVal owner As Form, ByVal app As IApplication, ByVal doc As IEventsDocument, ByVal caption As String) As Form Implements IAttentionController.Show
           ' The Using block brackets the whole method in a verbose trace call scope from the
           ' logging library.
           Using log.VerboseCall()
               _doc = doc

               ' The adapter is built before the form, because DocumentFactory renders from it.
               Dim evtDoc As New EventDocument(doc)

               _view = DocumentFactory.ShowDocument(evtDoc, caption)
               ' Attaching happens before the close handler is added, so the FormClosing handler
               ' always has a view to detach.
               doc.Attach(_view)
               AddHandler _view.FormClosing, AddressOf FormClosing

               Return _view
           End Using
       End Function

       ''' <summary>
       ''' Depends on the _view and _doc that Show set; it removes itself first so the detach runs
       ''' only once per shown form.
       ''' </summary>
       Private Sub FormClosing(sender As Object, e As FormClosingEventArgs)
           RemoveHandler _view.FormClosing, AddressOf FormClosing
           _doc.Detach(_view)
       End Sub

#End Region

#Region " IDisposable Support "
       ' To detect redundant calls
       Private disposedValue As Boolean
       ' IDisposable
       Protected Overridable Sub Dispose(ByVal disposing As Boolean)
           ' The flag is set on every call, including the first one.
           If Not Me.disposedValue Then
               If disposing Then
               End If

           End If
           Me.disposedValue = True
       End Sub

#End Region

       ''' <summary>
       ''' Calls the disposing overload, then tells the garbage collector not to run a finalizer for
       ''' this instance.
       ''' </summary>
       Public Sub Dispose() Implements IDisposable.Dispose
           Dispose(True)
           GC.SuppressFinalize(Me)
       End Sub

   End Class
