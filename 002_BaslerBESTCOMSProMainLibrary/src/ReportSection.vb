' Builds a printable DevExpress document for one IPrintable view and applies the user's page setup
' to it. Generate creates the PrintableComponentLink once, with a header that shows the title and
' date and a footer that shows page numbers. It lets the view render into the link while
' forwarding the view's progress events, and then calls ApplyPageLayout. Later Generate calls
' reuse the existing link and only reapply the layout. Pages reads from the link, so Generate must
' run first, and Dispose releases the link.
Imports DevExpress.XtraPrinting
Imports Basler.BESTCOMSPro.Utilities

Public Class ReportSection
    Implements IDisposable

    Friend Event ReportProgress(ByVal sender As Object, ByVal progress As IPrintable.Progress)

    Private ReadOnly _app As IApplication
    Private ReadOnly _view As IPrintable
    Private _link As DevExpress.XtraPrinting.PrintableComponentLink
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.ReportSection")

    ''' <summary>
    ''' Private, so a section is only created with an application and a view passed in.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Sub New(ByVal app As IApplication, ByVal view As IPrintable)
        Me._app = app
        Me._view = view
    End Sub

    ''' <summary>
    ''' Passed to the view before it renders and checked by ApplyPageLayout, which does nothing once
    ''' cancellation is requested.
    ''' </summary>
    Public Property CancelToken As Threading.CancellationToken

    Public ReadOnly Property Pages As PageList
        Get
            Return _link.PrintingSystem.Pages
        End Get
    End Property

    Public Sub Generate()
        Using log.VerboseCall
            If _link Is Nothing Then
                Dim titleText As String = _view.GetReportTitle
                ' When the view gives a blank title, the RAM configuration name is used if
                ' connected, and the file configuration name otherwise.
                If String.IsNullOrWhiteSpace(titleText) AndAlso Me._app.IsConnected Then
                    titleText = Me._app.RAMConfigName
                ElseIf String.IsNullOrWhiteSpace(titleText) Then
                    titleText = Me._app.FileConfigName
                End If
                ' The localized format receives DevExpress's page-number and page-total
                ' placeholders, which the printing system fills in on each page.
                Dim PageCountText As String = String.Format(MLString.ml_string(917, "Page {0} of {1}"), DevExpress.XtraPrinting.Localization.PreviewLocalizer.Active.GetLocalizedString(DevExpress.XtraPrinting.Localization.PreviewStringId.PageInfo_PageNumber), DevExpress.XtraPrinting.Localization.PreviewLocalizer.Active.GetLocalizedString(DevExpress.XtraPrinting.Localization.PreviewStringId.PageInfo_PageTotal))
                Dim pgft As PageHeaderFooter = New PageHeaderFooter()
                pgft.Header.Content.Clear()
                ' Header and footer each have left, centre and right cells. Only the centre cells
                ' (title and page text) and the header's right cell (date) are filled.
                pgft.Header.Content.AddRange(New String() {String.Empty, titleText, Date.Now.ToShortDateString})
                pgft.Header.LineAlignment = BrickAlignment.Far
                pgft.Footer.Content.Clear()
                pgft.Footer.Content.AddRange(New String() {String.Empty, PageCountText, String.Empty})
                pgft.Footer.LineAlignment = BrickAlignment.Far

                Dim link As New PrintableComponentLink()
                ' Initial settings come from PageSetupDialog; ApplyPageLayout sets them again
                ' after rendering.
                link.CustomPaperSize = PageSetupDialog.PageSize
                link.Landscape = PageSetupDialog.Landscape
                link.Margins = PageSetupDialog.Margins
                link.MinMargins = PageSetupDialog.MinMargins
                link.PaperKind = PageSetupDialog.PaperKind
                link.PaperName = PageSetupDialog.PaperName
                link.PrintingSystem = New PrintingSystem()
                link.PageHeaderFooter = pgft

                ' Stored before rendering, so if the view's Generate throws, a later Generate call
                ' finds the link and skips rebuilding it.
                _link = link
                ' Re-raises the view's progress with this section as the sender.
                Dim handler As IPrintable.ReportProgressEventHandler = Sub(sender As Object, args As IPrintable.Progress)
                                                                           RaiseEvent ReportProgress(Me, args)
                                                                       End Sub

                Try
                    AddHandler _view.ReportProgress, handler
                    _view.CancelToken = Me.CancelToken
                    Me._view.Generate(_link)
                Finally
                    ' Removed in Finally, so the view stops calling this section once rendering
                    ' ends, even after an error.
                    RemoveHandler _view.ReportProgress, handler
                End Try
            End If
            ApplyPageLayout()
        End Using
    End Sub

    Public Sub ApplyPageLayout()
        Using log.VerboseCall
            If Not CancelToken.IsCancellationRequested Then
                ' A view with its own scaling takes over completely, and none of the dialog
                ' settings are applied.
                If _view.HasCustomScaling Then
                    _view.ApplyCustomScaling(_link)
                Else
                    Dim pageSetup As XtraPageSettings = _link.PrintingSystem.PageSettings
                    _link.CustomPaperSize = PageSetupDialog.PageSize
                    _link.PaperKind = PageSetupDialog.PaperKind
                    _link.PaperName = PageSetupDialog.PaperName
                    _link.Margins = PageSetupDialog.Margins
                    _link.MinMargins = PageSetupDialog.MinMargins
                    pageSetup.PrinterName = PageSetupDialog.PrinterName
                    pageSetup.Assign(PageSetupDialog.Margins, PageSetupDialog.MinMargins, PageSetupDialog.PaperKind, PageSetupDialog.PageSize, PageSetupDialog.Landscape, PageSetupDialog.PaperName)

                    ' In Percent mode, 75 percent gives a ScaleFactor of 0.75. Fit mode fits the
                    ' document to one page wide; if that would enlarge it (ScaleFactor above 1),
                    ' auto-fit is turned off and the scale is reset to 1.
                    If PageSetupDialog.PageScaleMode = PageSetupDialog.ScaleMode.Percent Then
                        _link.PrintingSystem.Document.ScaleFactor = CSng(PageSetupDialog.ScalePercent / 100)
                    ElseIf PageSetupDialog.PageScaleMode = PageSetupDialog.ScaleMode.Fit Then
                        _link.PrintingSystem.Document.AutoFitToPagesWidth = 1
                        If _link.PrintingSystem.Document.ScaleFactor > 1 Then
                            _link.PrintingSystem.Document.AutoFitToPagesWidth = 0
                            _link.PrintingSystem.Document.ScaleFactor = 1
                        End If
                    End If
                End If
            End If
        End Using
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                If _link IsNot Nothing Then
                    _link.Dispose()
                    _link = Nothing 'Very important.  The link must not leak
                End If
            End If
        End If
        ' Set on every call, so a second Dispose does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
