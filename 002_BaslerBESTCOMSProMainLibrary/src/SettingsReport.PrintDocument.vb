Imports Basler.BESTCOMSPro.Utilities

Partial Public Class SettingsReport

  ''' <summary>
  ''' Runs inside the wait dialog: generates the sections in order and gathers their pages into
  ''' one printing system laid out with the page setup. The dialog's Cancel stops it between and
  ''' within sections; a failure sets both _failed and _cancelled. The dialog is closed in all cases.
  ''' </summary>
  Private Sub PreparePrintDocument(ByVal closeForm As WaitView.CloseFormDelegate, ByVal statusView As IStatusView, ByVal state As Object)
    Using log.VerboseCall
      Using cancelSource As New Threading.CancellationTokenSource()
        Dim cancellable As ICancellableStatusView = TryCast(statusView, ICancellableStatusView)
        Dim onCancel As ICancellableStatusView.CancelledEventHandler = Sub(sender As Object, e As EventArgs) cancelSource.Cancel()
        If cancellable IsNot Nothing Then AddHandler cancellable.Cancelled, onCancel
        Try
          _cancelled = False
          _failed = False
          _app.IsPrinting = True
          _ps = New DevExpress.XtraPrinting.PrintingSystem()
          _ps.PageSettings.PrinterName = Utilities.PageSetupDialog.PrinterName
          _ps.PageSettings.Assign(Utilities.PageSetupDialog.Margins, Utilities.PageSetupDialog.MinMargins, Utilities.PageSetupDialog.PaperKind, Utilities.PageSetupDialog.PageSize, Utilities.PageSetupDialog.Landscape, Utilities.PageSetupDialog.PaperName)
          For Each section In _report
            If cancelSource.IsCancellationRequested Then Exit For
            section.CancelToken = cancelSource.Token
            section.Generate()
            _ps.Pages.AddRange(section.Pages)
          Next
          _cancelled = cancelSource.IsCancellationRequested
          AddHandler _ps.PageSettingsChanged, AddressOf PageSettingsChangedHandler
        Catch ex As Exception
          log.Error(ex)
          _failureMessage = ex.Message
          _failed = True
          _cancelled = True
        Finally
          If cancellable IsNot Nothing Then RemoveHandler cancellable.Cancelled, onCancel
          If _cancelled Then _app.IsPrinting = False
          closeForm.Invoke()
        End Try
      End Using
    End Using
  End Sub

End Class
