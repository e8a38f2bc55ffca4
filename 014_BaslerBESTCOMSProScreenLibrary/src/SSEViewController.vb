' Opens a frequency-response view for an events document and keeps that document attached to the
' view until the view closes. Show wraps the incoming document, which must be a
' BodeEventsDocument, in an SSEDocument adapter. It passes the adapter and a wrapper around the
' phase compensation application to DocumentFactory. The adapter presents the document's data
' channels as EventChannel objects and rebuilds them each time the document raises OnNewData; when
' the form closes, the adapter is disposed, which removes that handler. A dictionary keyed by form
' lets FormClosing detach the right document when several views are open.
Imports Basler.BESTCOMSPro.DataLoggers
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Public Class SSEViewController
    Implements IAttentionController
    Implements IDisposable

#Region "Class Fields"
    ''' <summary>
    ''' Holds the document from the most recent Show call only; _docs keeps the document for every
    ''' view that is still open.
    ''' </summary>
    Private _doc As IEventsDocument
    Private ReadOnly _phaseCompApp As IPhaseCompensationApp
    Private _view As Form
    ''' <summary>
    ''' Entries are added in Show and removed in FormClosing, so each open view maps to the document
    ''' attached to it.
    ''' </summary>
    Private ReadOnly _docs As New Dictionary(Of Form, IEventsDocument)
    Private disposedValue As Boolean
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Wraps the concrete application once; every view opened by this controller shares the same
    ''' wrapper.
    ''' </summary>
    Public Sub New(phaseCompApp As BasePhaseCompensationApp)
        _phaseCompApp = New PhaseCompensationAppWrapper(phaseCompApp)
    End Sub
#End Region

#Region "Class Methods"
    Public Function Show(owner As Form, app As IApplication, doc As IEventsDocument, caption As String) As Form _
        Implements IAttentionController.Show

        _doc = doc
        ' DirectCast throws InvalidCastException unless doc is a BodeEventsDocument, and this
        ' happens before any view is created or attached.
        Dim sseDoc = New SSEDocument(DirectCast(doc, BodeEventsDocument))
        _view = DocumentFactory.ShowFrequencyResponse(sseDoc, caption, _phaseCompApp)
        ' Attach here pairs with the Detach in FormClosing, which uses the document stored in
        ' _docs for this view.
        doc.Attach(_view)
        ' Indexer assignment replaces any existing entry for the same form instead of throwing.
        _docs(_view) = doc
        ' The lambda captures this call's sseDoc, so each view disposes its own adapter when it
        ' closes, and the adapter's OnNewData subscription on the document is removed.
        AddHandler _view.FormClosed, Sub(s As Object, e As FormClosedEventArgs) sseDoc.Dispose()
        ' Subscribed after the dictionary entry exists, so the lookup in FormClosing finds the
        ' view.
        AddHandler _view.FormClosing, AddressOf FormClosing

        Return _view
    End Function

    ''' <summary>
    ''' The handler first removes itself from the view, then detaches the document and drops the
    ''' dictionary entry, so this cleanup runs once per view.
    ''' </summary>
    Private Sub FormClosing(sender As Object, e As FormClosingEventArgs)
        Dim view = DirectCast(sender, Form)
        RemoveHandler view.FormClosing, AddressOf FormClosing
        _docs(view).Detach(view)
        _docs.Remove(view)
    End Sub
#End Region

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() _
        Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#Region "Nested Classes"
    ''' <summary>
    ''' Adapts a BodeEventsDocument to ISSEDocument for the view. Most members forward to the
    ''' wrapped document, file names read as empty strings, and saving goes through FileExport with
    ''' the wrapped document.
    ''' </summary>
    Private Class SSEDocument
        Implements ISSEDocument
        Implements IDisposable

#Region "Class Fields"
        ''' <summary>
        ''' Rebuilt from _doc.DataChannels in the constructor and in each OnNewData, so it matches
        ''' the document's channels as of the last notification.
        ''' </summary>
        Private _channels As List(Of IEventChannel)
        Private ReadOnly _doc As BodeEventsDocument
        Private disposedValue As Boolean

        Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger _
            ("Basler.BESTCOMSPro.ScreenLibrary.SSEViewController.SSEDocument")
#End Region

#Region "Constructor"

        ''' <summary>
        ''' Subscribing here means the document's event holds a reference to this adapter until
        ''' Dispose removes the handler.
        ''' </summary>
        Public Sub New(doc As BodeEventsDocument)
            _doc = doc
            _channels = New List(Of IEventChannel)
            ' Wraps the channels in order, so index i here matches index i in the document's
            ' DataChannels.
            For i As Integer = 0 To _doc.DataChannels.Count() - 1
                _channels.Add(New EventChannel(_doc.DataChannels.ElementAtOrDefault(i)))
            Next

            AddHandler _doc.OnNewData, AddressOf OnNewData
        End Sub
#End Region

#Region "Event Handlers"
        Public Event NewDataReceived As ISSEDocument.NewEventDataEventHandler Implements ISSEDocument.NewEventData
#End Region

#Region "Class Properties"
        Public ReadOnly Property BlockName As String Implements ISSEDocument.BlockName
            Get
                Return _doc.EventBlock
            End Get
        End Property

        Public ReadOnly Property Channels As IEnumerable(Of IEventChannel) Implements ISSEDocument.Channels
            Get
                Return _channels
            End Get
        End Property

        Public Property Comments As String Implements ISSEDocument.Comments
            Get
                Return _doc.Comments
            End Get
            Set(value As String)
                _doc.Comments = value
            End Set
        End Property

        Public ReadOnly Property ControllerID As String Implements ISSEDocument.ControllerID
            Get
                Return _doc.ControllerId
            End Get
        End Property

        Public ReadOnly Property ControllerName As String Implements ISSEDocument.ControllerName
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property EndTime As Date Implements ISSEDocument.EndTime
            Get
                Return _doc.EventEndTime
            End Get
        End Property

        Public ReadOnly Property EventProperties As String Implements ISSEDocument.EventProperties
            Get
                Return _doc.DataProperties
            End Get
        End Property

        ''' <summary>
        ''' Reading succeeds only when the wrapped document's type is POST_EVNT_HD and otherwise
        ''' throws NotSupportedException; the result is the matching value of
        ''' IEventDocument.EventDataType, not the document's own enum.
        ''' </summary>
        Public Property EventType As IEventDocument.EventDataType _
            Implements ISSEDocument.EventType
            Get
                If _doc.EventType <> EventDataType.POST_EVNT_HD Then
                    Throw New NotSupportedException()
                End If

                Return IEventDocument.EventDataType.POST_EVNT_HD
            End Get
            Set(value As IEventDocument.EventDataType)
                Throw New NotImplementedException()
            End Set
        End Property

        Public ReadOnly Property FileName As String Implements ISSEDocument.FileName
            Get
                Return String.Empty
            End Get
        End Property

        Public Property FileNameAndPath As String _
            Implements ISSEDocument.FileNameAndPath
            Get
                ' return string.empty, as this doc fakes the sse document for view purposes
                Return String.Empty
            End Get
            Set(value As String)
                Throw New NotImplementedException()
            End Set
        End Property

        Public ReadOnly Property PreTriggerSamples As Integer Implements ISSEDocument.PreTriggerSamples
            Get
                Return _doc.PreTriggerSamples
            End Get
        End Property

        Public ReadOnly Property SampleCount As Integer Implements ISSEDocument.SampleCount
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property SampleRate As TimeSpan Implements ISSEDocument.SampleRate
            Get
                Return _doc.SampleRate
            End Get
        End Property

        Public ReadOnly Property StartTime As Date Implements ISSEDocument.StartTime
            Get
                Return _doc.EventTime
            End Get
        End Property

        Public ReadOnly Property TickInterval As TimeSpan Implements ISSEDocument.TickInterval
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        Public ReadOnly Property TickIntervalMsec As Double Implements ISSEDocument.TickIntervalMsec
            Get
                Throw New NotImplementedException()
            End Get
        End Property
#End Region

#Region "Class Methods"
        Public Function GetChannelCount() As Integer _
            Implements ISSEDocument.GetChannelCount
            Return _doc.GetChannelCount()
        End Function

        ''' <summary>
        ''' Drops the old wrappers and creates new ones rather than updating them, so handlers of
        ''' NewDataReceived should read Channels again instead of keeping earlier EventChannel
        ''' objects.
        ''' </summary>
        Public Sub OnNewData() _
            Implements ISSEDocument.OnNewData
            Using log.VerboseCall()
                _channels.Clear()

                For i As Integer = 0 To _doc.DataChannels.Count - 1
                    _channels.Add(New EventChannel(_doc.DataChannels.ElementAtOrDefault(i)))
                Next

                ' Raised only after the list is rebuilt, so handlers see the new channels.
                RaiseEvent NewDataReceived(Me, New EventArgs())
            End Using
        End Sub

        Public Sub OpenDocument(fileNameAndPath As String,
                                Optional type As LoggerType = -1) _
            Implements ISSEDocument.OpenDocument
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Exports the wrapped BodeEventsDocument, not this adapter, so the file holds the
        ''' document's own data.
        ''' </summary>
        Public Sub SaveDocument(fileNameAndPath As String) _
            Implements ISSEDocument.SaveDocument
            FileExport.SaveEventDocument(_doc, fileNameAndPath)
        End Sub

        Public Sub Serialize(ar As Archive) _
            Implements ISSEDocument.Serialize
            Throw New NotImplementedException()
        End Sub
#End Region

#Region "IDisposable Support"
        ''' <summary>
        ''' Removes the handler on the first call only, whatever the value of disposing; later calls
        ''' just leave disposedValue True.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                RemoveHandler _doc.OnNewData, AddressOf OnNewData
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() _
            Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region
    End Class

    ''' <summary>
    ''' Read-only view over one BodeChannelData; only Color is writable, and it writes through to
    ''' the underlying channel.
    ''' </summary>
    Private Class EventChannel
        Implements IEventChannel

#Region "Class Fields"
        Private ReadOnly _channel As BodeChannelData
#End Region

#Region "Constructor"
        Public Sub New(channel As BodeChannelData)
            _channel = channel
        End Sub
#End Region

#Region "Class Properties"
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
                ' Each read copies all samples into a new list, so callers cannot change the
                ' channel's data through the result, and every access pays for a full copy.
                Return New List(Of Single)(_channel.Data)
            End Get
        End Property

        Public ReadOnly Property ChannelName As String Implements IEventChannel.ChannelName
            Get
                Return _channel.Name
            End Get
        End Property

        Public Property Color As Color Implements IEventChannel.Color
            Get
                Return _channel.Color
            End Get
            Set(value As Color)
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
#End Region
    End Class

    ''' <summary>
    ''' Converts time constants between the interface's TimeConstants and TimeConstant types and the
    ''' application's nested types of the same names, copying Lead and Lag for each of the four
    ''' phases; the other members delegate directly.
    ''' </summary>
    Friend Class PhaseCompensationAppWrapper
        Implements IPhaseCompensationApp

#Region "Class Fields"
        Private ReadOnly _app As BasePhaseCompensationApp
#End Region

#Region "Constructor"
        Public Sub New(app As BasePhaseCompensationApp)
            _app = app
        End Sub
#End Region

#Region "Class Methods"

        Public Sub UpdatePSSTimeConstants(constants As TimeConstants) _
            Implements IPhaseCompensationApp.UpdatePSSTimeConstants
            ' Builds a new application-side structure with each phase's Lead and Lag copied before
            ' saving, so the caller's object is never handed to the application.
            Dim tc = New BasePhaseCompensationApp.TimeConstants
            tc.Phase1 = New BasePhaseCompensationApp.TimeConstant() With {
            .Lead = constants.Phase1.Lead,
            .Lag = constants.Phase1.Lag}

            tc.Phase2 = New BasePhaseCompensationApp.TimeConstant() With {
            .Lead = constants.Phase2.Lead,
            .Lag = constants.Phase2.Lag}

            tc.Phase3 = New BasePhaseCompensationApp.TimeConstant() With {
            .Lead = constants.Phase3.Lead,
            .Lag = constants.Phase3.Lag}

            tc.Phase4 = New BasePhaseCompensationApp.TimeConstant() With {
            .Lead = constants.Phase4.Lead,
            .Lag = constants.Phase4.Lag}

            _app.SaveTimeConstantsToPSS(tc)
        End Sub

        Public Function GetTimeConstantsFromPSS() As TimeConstants _
            Implements IPhaseCompensationApp.GetTimeConstantsFromPSS
            ' The reverse of UpdatePSSTimeConstants: each phase is rebuilt with the TimeConstant
            ' constructor, taking lead first and then lag.
            Dim tc = _app.GetTimeConstantsFromPSS()
            Return New TimeConstants With {
            .Phase1 = New TimeConstant(tc.Phase1.Lead, tc.Phase1.Lag),
            .Phase2 = New TimeConstant(tc.Phase2.Lead, tc.Phase2.Lag),
            .Phase3 = New TimeConstant(tc.Phase3.Lead, tc.Phase3.Lag),
            .Phase4 = New TimeConstant(tc.Phase4.Lead, tc.Phase4.Lag)
            }
        End Function

        Public Function HasPSS() As Boolean _
            Implements IPhaseCompensationApp.HasPSS
            Return _app.HasPSS()
        End Function

        Public Function IsLegacyDevice() As Boolean _
            Implements IPhaseCompensationApp.IsLegacyDevice
            Return _app.IsLegacyDevice()
        End Function
#End Region
    End Class
#End Region
End Class
