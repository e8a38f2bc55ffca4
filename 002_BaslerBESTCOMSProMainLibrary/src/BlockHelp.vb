' Shows help for a named block: the HTML summary loads at once, while the PDF diagram goes to the
' viewer only when its tab is first selected. Initialize stores the PDF path and clears the loaded
' flag, and the tab handler reads both.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

Public Class BlockHelp


    Private _isPdfInitialized As Boolean = False
    Private _pdfFileName As String = String.Empty

    ''' <summary>
    ''' Configure the block help control
    ''' </summary>
    ''' <param name="app">The application object</param>
    ''' <param name="blockName">Name of the block object</param>
    ''' <param name="showDiagramPage">Set to shows the diagram page</param>
    Public Sub Initialize(ByVal app As IApplication, ByVal blockName As String, _
                          Optional ByVal showDiagramPage As Boolean = False)
        Try
            _isPdfInitialized = False

            Dim Block As IBlock = app.BlockList.GetBlock(blockName)
            Dim controllerType As String = app.ProductInfo.ControllerType

            Dim helpFiles As BlockHelpCollection = app.Dac.BlockHelpFiles
            Dim htmlFile As String = helpFiles.FindHTML(Block)


            Me.uiWebSummary.Navigate(htmlFile)

            _pdfFileName = helpFiles.FindPDF(Block)

            ' If tab 1 is already selected, no Selected event follows, so the PDF is assigned
            ' here.
            If Me.uiTabControl.SelectedIndex = 1 Then
                uiPdfViewer.FileName = _pdfFileName
            End If

            If showDiagramPage Then
                Me.uiTabControl.SelectedIndex = 1
            End If

        Catch ex As Exception
            ' Any failure is logged, not rethrown, so the control stays up without help content.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub


    Private Sub uiTabControl_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles uiTabControl.Selected

        ' Loads the PDF once per Initialize call; the flag skips it on later selections.
        If Not _isPdfInitialized AndAlso e.TabPage Is uiPDFpage Then
            uiPdfViewer.FileName = _pdfFileName
            _isPdfInitialized = True
        End If

    End Sub
End Class
