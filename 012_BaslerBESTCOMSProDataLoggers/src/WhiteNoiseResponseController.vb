Imports System.Threading
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

''' <summary>
''' controls white noise response view
''' </summary>
''' <remarks></remarks>
Friend Class WhiteNoiseResponseController : Inherits SSEViewController

   ''' <summary>
   ''' Kept so the download lambda in LoadDeviceData can reach the device.
   ''' </summary>
   Private _connection As IConnection
   Private _doc As WhiteNoiseDocument

   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseResponseController") 'for logging; thread-safe

   ''' <summary>
   ''' shows the white noise response to the user
   ''' </summary>
   ''' <remarks></remarks>
   Public Overrides Sub ShowDocument(doc As IEventDocument, owner As System.Windows.Forms.Form)
      ' Callers pass a WhiteNoiseDocument. With any other type, TryCast yields Nothing and the
      ' Properties access below fails.
      _doc = TryCast(doc, WhiteNoiseDocument)
      MyBase.ShowDocument(doc, owner)
      ' Runs after the base call so that View exists.
      View.InitializeWhiteNoiseOptions(_doc.Properties)
   End Sub

   ''' <summary>
   ''' Shows the response 
   ''' </summary>
   ''' <param name="properties"></param>
   ''' <remarks></remarks>
   Public Function ShowResponse(connection As IConnection, properties As WhiteNoiseResponseProperties) As System.Windows.Forms.Form

      'save connection so that the device can be polled while data is being collected
      _connection = connection

      'initialized the event document
      InitializeEventDocument(properties)

      'asks user if they want to download data for the device
      If LoadDeviceData(_doc) Then

         'performs fourier analysis and update the EventData
         RefreshAnalysis()

         'displays the view
         MyBase.ShowDocument(_doc, CType(Nothing, Form), Nothing)
         ' Reached only when the download completed. After a cancel, the form is returned
         ' without being shown here.
         View.Text = MLString.ml_string(217, "White Noise Response")
         View.InitializeWhiteNoiseOptions(_doc.Properties)
      End If

      ' Returned whether or not data was downloaded.
      Return View
   End Function

   ''' <summary>
   ''' this class implements the white noise response graph.
   ''' </summary>
   ''' <remarks></remarks>
   Protected Overrides ReadOnly Property IsWhiteNoiseController() As Boolean
      Get
         Return True
      End Get
   End Property

   ''' <summary>
   ''' Handle top-level menu item clicks.
   ''' </summary>
   ''' <param name="id">The id of the item selected.</param>
   ''' <param name="sender">The source of the 
   ''' event.</param> 
   Protected Overrides Sub MenuItemClicked(sender As Object, id As SSEView.MenuItems)
      Using log.VerboseCall
         Select Case id
            Case SSEView.MenuItems.RefreshWhiteNoise
               ' Recomputes from raw data already in the document using the current properties,
               ' with no device download. The graph is redrawn afterwards.
               RefreshAnalysis()
               InitializeGraph()
            Case Else
               Call MyBase.MenuItemClicked(sender, id)
         End Select
      End Using
   End Sub


   ''' <summary>
   ''' Analyzes the raw data collection for white noise response.
   ''' </summary>
   ''' <param name="progressCallback">the progress callback method.</param>
   ''' <remarks>
   ''' Calling this function will remove all transfer functions (including the original) within the 
   ''' event document and add the transfer functions as channel data to the document.
   ''' </remarks>
   Private Sub AnalyzeRawData(Optional progressCallback As WhiteNoiseAnalysis.ProgressDelegate = Nothing)
      Using log.VerboseCall
         Dim analyzer As WhiteNoiseAnalysis = New WhiteNoiseAnalysis()
         Dim data As List(Of IEnumerable(Of FrequencyResponseValue)) = New List(Of IEnumerable(Of FrequencyResponseValue))
         ' Channels 0 and 1 feed the first transfer function. A missing key throws
         ' KeyNotFoundException.
         data.Add(analyzer.GenerateFrequencyResponse(_doc.RawDataCollection(0), _doc.RawDataCollection(1), _doc.Properties, progressCallback))
         If _doc.Properties.SecondTransferFunctionEnabled Then
            ' Channels 2 and 3 are used only when the SSE_CONFIG bit enabled the second
            ' function.
            data.Add(analyzer.GenerateFrequencyResponse(_doc.RawDataCollection(2), _doc.RawDataCollection(3), _doc.Properties, progressCallback))
         End If
         ' The list holds one or two entries, in transfer-function order.
         _doc.AddChannelData(data)
      End Using
   End Sub

   ''' <summary>
   ''' Initializes the event document.
   ''' </summary>
   ''' <param name="properties"></param>
   ''' <remarks>This does not draw the response because it is possible to redraw the response w/o
   ''' needing to download anything from the source device.</remarks>
   Private Sub InitializeEventDocument(properties As WhiteNoiseResponseProperties)
      ' A fresh document every time, so no data from a previous run carries over.
      _doc = New WhiteNoiseDocument
      _doc.Initialize(properties)
   End Sub

   ''' <summary>
   ''' Asks user if they want data first downloaded, and if yes, downloads it.
   ''' </summary>
   ''' <param name="doc">The document that the data is to be downloaded to.</param>
   ''' <returns>true if data downloaded, false if Cancel.</returns>
   Private Function LoadDeviceData(doc As WhiteNoiseDocument) As Boolean
      Dim deviceDataDownloaded As Boolean = False
      Dim cancel As CancellationTokenSource = New CancellationTokenSource

      Using progressDialog As WaitView = New WaitView(View)
         ' If a WaitView is passed to the downloader, downloader will increment
         ' progress bar and check for cancellation.
         'also enable canceling
         Dim cancellableStatusView As ICancellableStatusView = progressDialog
         ' The dialog's cancel button sets the token that the downloader checks while it works.
         cancellableStatusView.IsCancellable = True
         AddHandler progressDialog.Cancelled, Sub()
                                                 If cancel IsNot Nothing Then
                                                    cancel.Cancel() 'set the cancel token
                                                 End If
                                              End Sub
         progressDialog.InitializeStatus(MLString.ml_string(217, "White Noise Response"),
                                 MLString.ml_string(262, "Downloading data from device..."),
                                 String.Empty, True, 100, 1,
                                 True, Sub(closeFormDelegate, waitView, args)
                                          Using log.VerboseCall
                                             ' Need Using block for Downloader for it's Dispose method.
                                             ' Also need to report download success/failure so control constructor can 
                                             ' warn if download fails.
                                             ' DownloadDeviceData() returns true if data has been downloaded, false if canceled
                                             Using downLoader As New WhiteNoiseResponseDownLoader
                                                ' Sets the captured local that the function returns
                                                ' after ShowDialog.
                                                deviceDataDownloaded = downLoader.DownloadDeviceData(waitView, _connection, _doc, cancel.Token)
                                             End Using
                                             closeFormDelegate() ' MUST call this method to close the WaitView dialog
                                             If cancel IsNot Nothing Then
                                                cancel.Dispose()
                                             End If
                                          End Using
                                       End Sub)
         progressDialog.UseWaitCursor = True
         ' Blocks until the work delegate calls closeFormDelegate.
         progressDialog.ShowDialog(View)

         ' Returns true if data has been downloaded, false if cancel button presed
         Return deviceDataDownloaded
      End Using
   End Function

   ''' <summary>
   ''' Calculates the response.
   ''' </summary>
   ''' <remarks>This assumes the event doc has been initialized and
   ''' possibly filled with raw data.. It also assumes all existing transfer functions have already been removed. We re-create them in this method.</remarks>
   Private Sub RefreshAnalysis()
      Using wv As WaitView = New WaitView(View)
         wv.InitializeStatus(MLString.ml_string(217, "White Noise Response"),
                   MLString.ml_string(270, "Calculating the response..."),
                   String.Empty, True, 100, 1,
                   True, Sub(closeFormDelegate, waitView, args)
                            Using log.VerboseCall
                               Dim oldVal As Integer = 0
                               ' Both transfer functions report through this one callback, so
                               ' it drives a single progress bar.
                               AnalyzeRawData(Sub(value, max)
                                                 If max <> oldVal Then
                                                    wv.UpdateProgressMax(max)
                                                 End If
                                                 wv.SetProgressValue(value)
                                              End Sub)
                               closeFormDelegate()
                            End Using
                         End Sub)
         wv.UseWaitCursor = True
         ' Blocks until the analysis delegate closes the dialog, so the results are in the
         ' document when this returns.
         wv.ShowDialog(View)
      End Using
   End Sub

End Class
