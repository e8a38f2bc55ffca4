' A test form that opens event documents through DocumentFactory, keeps one loaded document in
' _eventDoc, and saves it to a chosen file. Button1 disposes any previous document, runs
' LoadEventDocument inside a modal WaitView with the picked path, then offers a save dialog if
' loading produced a document. The Open button instead passes the path to
' DocumentFactory.ShowDocument with this form, and the held document is disposed when the form
' closes.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications

Friend Class TestView

#Region "Declarations"
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.MainView")
    ''' <summary>
    ''' Owned by this form: assigned a document only by LoadEventDocument, and disposed before each
    ''' reload and on closing.
    ''' </summary>
    Private _eventDoc As IEventDocument
#End Region

#Region "Methods"

    ''' <summary>
    ''' Hides Form.ShowDialog for this signature: the form is shown modeless with its owner and OK
    ''' is returned at once, without waiting for it to close.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal owner As IWin32Window, ByVal connection As IConnection) As DialogResult
        Using log.VerboseCall()
            Me.Show(owner)
            Return DialogResult.OK
        End Using
    End Function

#End Region

#Region "Event Handlers"
    Private Sub uiOpen_Click(sender As Object, e As EventArgs) Handles uiOpen.Click
        Using log.VerboseCall()
            Dim filePath As String = String.Empty
            Using dlg As New OpenFileDialog
                If DialogResult.OK = dlg.ShowDialog() _
                    Then filePath = dlg.FileName
            End Using

            If Not String.IsNullOrWhiteSpace(filePath) Then
                DocumentFactory.ShowDocument(filePath, Me, IEventDocument.EventDataType.UndefinedEvent)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Runs as the WaitView callback; args carries the file path given to InitializeStatus, and a
    ''' blank or missing path leaves _eventDoc as Nothing.
    ''' </summary>
    Private Sub LoadEventDocument(ByVal closeFormDelegate As WaitView.CloseFormDelegate, ByVal waitView As Utilities.IStatusView, ByVal args As Object)
        Using log.VerboseCall()
            Dim filePath = args.ToString

            Try
                If Not String.IsNullOrWhiteSpace(filePath) _
                   AndAlso System.IO.File.Exists(filePath) Then

                    _eventDoc = DocumentFactory.OpenDocument(filePath)
                    log.Verbose(_eventDoc.EventProperties)
                End If

            Finally
                ' In Finally so the wait view is told to close even when OpenDocument throws.
                closeFormDelegate.Invoke()
            End Try
        End Using
    End Sub

    Private Sub uiSave_Click(sender As Object, e As EventArgs) Handles uiSave.Click
        Using log.VerboseCall()
            If _eventDoc IsNot Nothing Then
                Dim filePath As String = String.Empty
                Using dlg As New SaveFileDialog
                    If DialogResult.OK = dlg.ShowDialog() Then
                        filePath = dlg.FileName
                    End If

                    If Not String.IsNullOrWhiteSpace(filePath) Then
                        _eventDoc.SaveDocument(filePath)
                    End If
                End Using
            End If
        End Using
    End Sub

    Private Sub TestView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If _eventDoc IsNot Nothing Then
            _eventDoc.Dispose()
            _eventDoc = Nothing
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Using log.VerboseCall()
            ' Clearing the old document first means a failed load leaves Nothing, and the save
            ' step below is then skipped.
            If _eventDoc IsNot Nothing Then _eventDoc.Dispose()
            _eventDoc = Nothing

            Dim filePath As String = String.Empty
            Using dlg As New OpenFileDialog
                If DialogResult.OK = dlg.ShowDialog() Then
                    filePath = dlg.FileName
                End If

                If Not String.IsNullOrWhiteSpace(filePath) Then
                    Using statusEventsView As New WaitView
                        ' LoadEventDocument is handed over with filePath as its argument, so the
                        ' loading itself happens through this callback.
                        statusEventsView.InitializeStatus("Loading...", "*EMPTY*", "*EMPTY*", False, 100, 1, True, AddressOf LoadEventDocument, filePath)
                        statusEventsView.UseWaitCursor = True
                        statusEventsView.ShowDialog(Me)
                    End Using
                End If
            End Using

            If _eventDoc IsNot Nothing Then
                Using dlg As New SaveFileDialog
                    If DialogResult.OK = dlg.ShowDialog() Then
                        filePath = dlg.FileName

                        If Not String.IsNullOrWhiteSpace(filePath) Then
                            _eventDoc.SaveDocument(filePath)
                        End If
                    End If
                End Using
            End If
        End Using
    End Sub
#End Region

End Class
