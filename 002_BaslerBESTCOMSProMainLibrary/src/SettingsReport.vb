' Builds printable reports from views. A controller report covers the metering-tree screens the
' user checks, and PrintView covers a single view. Each printable view becomes one ReportSection,
' prepared under a cancellable wait dialog, then shown in a preview dialog or sent straight to the
' printer. _report, _ps and _pvwDialog are shared across these steps and are released together by
' Destroy, which runs after a direct print or when the preview closes. While previewing,
' page-setup changes rebuild the printing system from the existing sections instead of gathering
' the views again.
Imports System.Collections.Generic
Imports Basler.TracerX
Imports ccTool

Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities


Partial Public Class SettingsReport

#Region " Variables "
  Private ReadOnly _app As IApplication
  ''' <summary>
  ''' _cancelled and _failed are read after the wait dialog closes to choose between printing,
  ''' showing _failureMessage, or doing nothing.
  ''' </summary>
  Private _cancelled As Boolean
  Private _failed As Boolean
  Private _failureMessage As String

  Private ReadOnly _owner As ContainerControl
  ''' <summary>
  ''' Replaced by PageSettingsChangedHandler whenever page settings change during preview; the old
  ''' instance is disposed first.
  ''' </summary>
  Private WithEvents _ps As DevExpress.XtraPrinting.PrintingSystem
  ''' <summary>
  ''' Closing this dialog raises FormClosed, which calls Destroy, so ending the preview frees the
  ''' whole report.
  ''' </summary>
  Private WithEvents _pvwDialog As Utilities.PrintPreviewDialog
  ''' <summary>
  ''' One section per printable view, kept after generation so page layout can be reapplied without
  ''' reading the views again.
  ''' </summary>
  Private _report As IList(Of ReportSection)
  Private ReadOnly log As Logger = Logger.GetLogger("Basler.BestcomsPro.MainLibrary.SettingsReport")


#End Region

#Region " Constructor "

  Public Sub New(owner As ContainerControl, app As IApplication)
    _app = app
    _owner = owner
  End Sub

#End Region

#Region " Properties "

#End Region

#Region " Public Functions "

  Public Sub GenerateControllerReport()
    Using log.VerboseCall
      ' Gather elements to print
      Dim treeItems As String() = Nothing
      ' Cancelling the dialog leaves treeItems as Nothing, which ends the method below without
      ' printing anything.
      Using selectDlg As New TreeViewSelectDialog()
        selectDlg.InitTreeView(_app.MainView.MeteringExplorer.uiTreeView, _app.Dac.MeteringTreeView, treeItems)
        If selectDlg.ShowDialog(_app.MainView) = DialogResult.OK Then
          treeItems = selectDlg.CheckedItems
        End If
      End Using
      If treeItems Is Nothing Then _
       Exit Sub

      Dim printables As New List(Of IPrintable)
      ' Order is PrintOrder first, with TreeAddress breaking ties; e.g. two checked screens both
      ' at PrintOrder 2 print in ascending TreeAddress order, whatever order the user checked them
      ' in.
      For Each screen In _app.Dac.MeteringTreeView.Values _
                     .Where(Function(item) item.IsValidScreen AndAlso item.IsScreenReady AndAlso item.PrintScreen) _
                     .OrderBy(Function(item) item.PrintOrder) _
                     .ThenBy(Function(item) item.TreeAddress) _
                     .Select(Function(item) item)

        ' The checked list only filters screens; it never sets their order. If it matches no
        ' screen, printables stays empty and nothing is generated.
        If Array.IndexOf(treeItems, screen.TreeAddress) <> -1 Then
          AddViewToPrintList(screen, printables)
        End If
      Next

      ' View list for printing
      If printables.Count > 0 Then
        ShowWaitScreenAndGenerateReport(printables)

        ' Controller reports always open in preview. A cancellation without a failure shows
        ' nothing.
        If Not _cancelled Then
          PrintReport(_ps, True, MLString.ml_string(885, "Controller Report"))
        ElseIf _failed Then
          ShowFailedMessage()
        End If
      End If

    End Using    'end VerboseCall
  End Sub

  ''' <summary>
  ''' preview defaults to False, so callers get the printer dialog directly unless they ask for a
  ''' preview.
  ''' </summary>
  Public Sub PrintView(view As BaseView, Optional preview As Boolean = False)
    If view Is Nothing OrElse Not view.Created OrElse Not TypeOf (view) Is IPrintable Then
      CustomMessageBoxController.ShowMessage(_owner, MLString.ml_string(884, "No document to print."), "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)
      Return
    End If

    Dim viewToPrint = TryCast(view, IPrintable)
    If viewToPrint Is Nothing Then Return

    Dim list As New List(Of IPrintable)
    list.Add(viewToPrint)

    ShowWaitScreenAndGenerateReport(list)

    'Run the report for all views.
    If Not _cancelled Then
      PrintReport(_ps, preview, view.Text)
    ElseIf _failed Then
      ShowFailedMessage()
    End If

  End Sub

  ''' <summary>
  ''' Reuses the screen's open controller when there is one; otherwise opens the view first and then
  ''' fetches its controller. Screens whose view is still missing or is not IPrintable are skipped
  ''' without notice.
  ''' </summary>
  Private Sub AddViewToPrintList(treeItem As TreeViewCollection.TreeViewItem, printableList As List(Of IPrintable))
    Dim controller As BaseController = _app.MainMDIViewController.GetController(treeItem, TreeViewCollection.TreeViewLoadType.Metering)

    If controller Is Nothing Then
      _app.MainMDIViewController.OpenNewView(treeItem, TreeViewCollection.TreeViewLoadType.Metering)
      controller = _app.MainMDIViewController.GetController(treeItem, TreeViewCollection.TreeViewLoadType.Metering)
    End If

    If controller IsNot Nothing AndAlso controller.View IsNot Nothing AndAlso TypeOf (controller.View) Is IPrintable Then
      printableList.Add(DirectCast(controller.View, IPrintable))
    End If
  End Sub

#End Region

#Region " Private Functions "

  ''' <summary>
  ''' Each member is set to Nothing after disposal, so a repeated call finds nothing left to
  ''' release.
  ''' </summary>
  Private Sub Destroy()
    Using log.VerboseCall

      If _report IsNot Nothing Then
        For Each sect In _report
          sect.Dispose()
        Next
        _report.Clear()
        _report = Nothing
      End If

      If _ps IsNot Nothing Then
        _ps.Dispose()
        _ps = Nothing
      End If

      If _pvwDialog IsNot Nothing Then
        _pvwDialog.Dispose()
        _pvwDialog = Nothing
      End If

    End Using
  End Sub


  ''' <summary>
  ''' Creates one ReportSection per printable, in the given order, before the modal, cancellable
  ''' wait dialog runs PreparePrintDocument.
  ''' </summary>
  Private Sub ShowWaitScreenAndGenerateReport(printable As IEnumerable(Of IPrintable))
    _report = New List(Of ReportSection)

    For Each printableItem In printable
      _report.Add(New ReportSection(_app, printableItem))
    Next

    Using waitDlg As New WaitView(_owner) With {.IsCancellable = True}
      waitDlg.Initialize(MLString.ml_string(861, "Preparing print document, Please Wait..."), "*EMPTY*", "*EMPTY*", False, 100, 1, True, AddressOf PreparePrintDocument, Nothing)
      waitDlg.ShowDialog(_owner)
    End Using
  End Sub

  Private Sub PrintReport(report As DevExpress.XtraPrinting.PrintingSystem, preview As Boolean, documentName As String)

    Using log.VerboseCall
      Try
        ' Set document name
        report.Document.Name = documentName
        ' An earlier preview dialog is disposed before a new one can replace it.
        If _pvwDialog IsNot Nothing Then _pvwDialog.Dispose()
        If preview Then
          'Make the dlg so we can position it to correct place (the application if not first time shown).
          _pvwDialog = New Utilities.PrintPreviewDialog(report) With {.StartPosition = FormStartPosition.Manual, .Bounds = _owner.TopLevelControl.Bounds}
          _pvwDialog.ShowDialog(_owner)
        Else
          'Does not require xtratab.
          'Note: This does not react to Page Setup changes.  The document is created with the page setup and is not dynamically updated.
          'This means some changes like new comm port style requires reselection on older control reports.
          report.PrintDlg()
          ' No preview follows a direct print, so resources are freed at once; in preview mode
          ' this waits for FormClosed instead.
          Destroy()
        End If
      Finally
        ' Cleared even if printing throws, so the application is not left flagged as printing.
        _app.IsPrinting = False
      End Try
    End Using 'end VerboseCall

  End Sub

  Private Sub ShowFailedMessage()
    Dim titleMessage = MLString.ml_string(916, "Report Generation Failed")
    CustomMessageBoxController.ShowMessage(_owner, _failureMessage, "", titleMessage, MessageBoxButtons.OK, MessageBoxIcon.Stop, False, True)
  End Sub

#End Region

#Region " Event Handlers "

  Private Sub _pvwDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles _pvwDialog.FormClosed
    Destroy()
  End Sub

  ''' <summary>
  ''' Rebuilds the document when page settings change during preview, and does nothing if no preview
  ''' dialog is open.
  ''' </summary>
  Private Sub PageSettingsChangedHandler(sender As Object, e As EventArgs)
    Using log.VerboseCall()
      If _pvwDialog Is Nothing Then Exit Sub

      'Force recreating the report.
      Dim name As String = String.Empty
      Try
        If _ps IsNot Nothing Then
          'This gives us our previous name.  It's not currently possible to set this at this point
          'because we are immediately creating a new document.  This docName gives the name of 
          'the preexising document.
          name = _ps.Document.Name
          ' Unhooked before disposal so the old printing system cannot call back into this
          ' handler.
          RemoveHandler _ps.PageSettingsChanged, AddressOf PageSettingsChangedHandler
          _ps.Dispose()
        End If
        _ps = New DevExpress.XtraPrinting.PrintingSystem()

        Dim pageSettings = _ps.PageSettings
        pageSettings.PrinterName = Utilities.PageSetupDialog.PrinterName
        ' New settings come from the shared page-setup dialog values, not from the disposed
        ' printing system.
        pageSettings.Assign(Utilities.PageSetupDialog.Margins, Utilities.PageSetupDialog.MinMargins, Utilities.PageSetupDialog.PaperKind, Utilities.PageSetupDialog.PageSize, Utilities.PageSetupDialog.Landscape, Utilities.PageSetupDialog.PaperName)

        For Each section In _report
          ' Each section lays out its pages again for the new settings, and pages are appended in
          ' _report order, keeping the original print order.
          section.ApplyPageLayout()
          _ps.Pages.AddRange(section.Pages)
        Next
        _ps.Document.Name = name
        _pvwDialog.Report = _ps
      Finally
        ' In Finally so the current _ps keeps raising this handler even if the rebuild throws
        ' partway.
        AddHandler _ps.PageSettingsChanged, AddressOf PageSettingsChangedHandler
      End Try
    End Using 'end VerboseCall
  End Sub


#End Region

End Class
