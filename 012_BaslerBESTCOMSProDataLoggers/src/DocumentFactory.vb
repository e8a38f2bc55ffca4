Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' Opens data-log, event-recorder and SSE plot documents and shows each in its view: SSE plots
''' (and white-noise responses) in an SSEView, the other kinds in an EventView.
''' </summary>
Public NotInheritable Class DocumentFactory

    Private Sub New()
    End Sub

    ''' <summary>
    ''' A white-noise response downloaded from a device, and the view showing it.
    ''' </summary>
    Public Class LogFile
        Friend Sub New(view As Form)
            Me.View = view
        End Sub

        Public ReadOnly Property View As Form
    End Class

    ''' <summary>
    ''' Opens a document file. An undefined type is taken from the extension (.dlg data log,
    ''' .sse SSE plot, any other event recorder); a text file needs a data-log or event-recorder
    ''' type, since it holds no marker of its kind.
    ''' </summary>
    Public Shared Function OpenDocument(ByVal fileNameAndPath As String,
                                        Optional ByVal type As IEventDocument.EventDataType = IEventDocument.EventDataType.UndefinedEvent) As IEventDocument
        If type = IEventDocument.EventDataType.UndefinedEvent Then
            Select Case Path.GetExtension(fileNameAndPath).ToLowerInvariant()
                Case ".dlg"
                    type = IEventDocument.EventDataType.DataLogger
                Case ".sse"
                    type = IEventDocument.EventDataType.SSEBlockEvent
                Case Else
                    type = IEventDocument.EventDataType.EventRecorder
            End Select
        End If

        Dim doc As IEventDocument
        Dim logType As LoggerType = LoggerType.NA
        Select Case type
            Case IEventDocument.EventDataType.SSEBlockEvent
                If WhiteNoiseDocument.IsValid(fileNameAndPath) Then
                    doc = New WhiteNoiseDocument()
                Else
                    doc = New SSEDocument()
                End If
            Case IEventDocument.EventDataType.DataLogger
                doc = New EventDocument()
                logType = LoggerType.DataLogger
            Case Else
                doc = New EventDocument()
                logType = LoggerType.EventRecorder
        End Select

        doc.OpenDocument(fileNameAndPath, logType)
        Return doc
    End Function

    ''' <summary>
    ''' Opens a document file and shows it; the view is an MDI child of an MDI owner.
    ''' </summary>
    Public Shared Sub ShowDocument(ByVal fileNameAndPath As String, ByVal owner As Form, ByVal type As IEventDocument.EventDataType)
        Dim doc As IEventDocument = OpenDocument(fileNameAndPath, type)

        ' A file that did not open (the user chose not to read on, or it held no data) shows no view.
        If doc.GetChannelCount() = 0 Then Return
        If TypeOf doc Is WhiteNoiseDocument Then
            Call New WhiteNoiseResponseController().ShowDocument(doc, owner)
        ElseIf TypeOf doc Is ISSEDocument Then
            Call New SSEViewController().ShowDocument(doc, owner)
        Else
            Call New EventViewController().ShowDocument(doc, owner)
        End If
    End Sub

    ''' <summary>
    ''' Shows a document without an owner, titled by caption, and returns its view.
    ''' </summary>
    Public Shared Function ShowDocument(ByVal doc As IEventDocument, ByVal caption As String) As Form
        If TypeOf doc Is ISSEDocument Then
            Return ShowFrequencyResponse(DirectCast(doc, ISSEDocument), caption, Nothing)
        End If
        Return New EventViewController().ShowDocument(doc, caption)
    End Function

    ''' <summary>
    ''' Shows an SSE document as gain and phase curves, with phase compensation from the device
    ''' application when one is given.
    ''' </summary>
    Public Shared Function ShowFrequencyResponse(ByVal doc As ISSEDocument, ByVal caption As String,
                                                 ByVal phaseCompApp As IPhaseCompensationApp) As Form
        Return New SSEViewController().ShowDocument(doc, caption, phaseCompApp)
    End Function

    ''' <summary>
    ''' Downloads a white-noise test from the device and shows its response. Returns Nothing when
    ''' the download was cancelled or failed.
    ''' </summary>
    Public Shared Function ShowWhiteNoiseResponse(ByVal connection As IConnection,
                                                  ByVal properties As WhiteNoiseResponseProperties) As LogFile
        Dim view As Form = New WhiteNoiseResponseController().ShowResponse(connection, properties)
        If view Is Nothing Then
            Return Nothing
        End If
        Return New LogFile(view)
    End Function

End Class
