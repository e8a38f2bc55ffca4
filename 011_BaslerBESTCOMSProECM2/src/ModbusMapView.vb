' Shows a Modbus map in a DevExpress grid and passes the export, refresh, print-preview and
' page-setup toolbar clicks to its controller. Initialize must run first, or the handlers have no
' controller. For printing, Generate attaches the grid to the given link, with no custom scaling
' and an empty title.
Imports Basler.BESTCOMSPro.MainLibrary
Imports System.Threading
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports IPrintable = Basler.BESTCOMSPro.MainLibrary.IPrintable

Public Class ModbusMapView
    Inherits BaseSettingsView
    Implements IPrintable

    ''' <summary>
    ''' Set by Initialize through TryCast, so it stays Nothing if the controller is not a
    ''' ModbusMapController, and then every toolbar handler does nothing.
    ''' </summary>
    Dim _controller As ModbusMapController
    Public Property CancelToken As CancellationToken Implements IPrintable.CancelToken
    Private Event Progress As IPrintable.ReportProgressEventHandler Implements IPrintable.ReportProgress

    Public Overrides Sub Initialize(controller As BaseController)
        _controller = TryCast(controller, ModbusMapController)
        MyBase.Initialize(controller)
    End Sub

    ''' <summary>
    ''' Nodes are expanded before the columns are best-fitted, so the widths are measured with the
    ''' child rows shown.
    ''' </summary>
    Public Sub BindReport(data As System.Collections.IEnumerable)
        Me.uiModbusMap.DataSource = data
        Me.uiModbusMap.ExpandAll()
        Me.uiModbusMap.BestFitColumns()
    End Sub

    Private Sub uiExport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiExport.ItemClick
        If _controller IsNot Nothing Then
            _controller.ExportAsSpreadsheet()
        End If
    End Sub

    Private Sub uiRefresh_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiRefresh.ItemClick
        If _controller IsNot Nothing Then
            _controller.RefreshReport()
        End If
    End Sub

    Private Sub uiShowPrintPreview_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiShowPrintPreview.ItemClick
        If _controller IsNot Nothing Then
            _controller.ShowPrintPreview()
        End If
    End Sub

    Private Sub uiPageSetup_ItemClick(sender As Object, e As ItemClickEventArgs) Handles uiPageSetup.ItemClick
        If _controller IsNot Nothing Then
            _controller.ShowPageSetupDialog()
        End If
    End Sub

    ''' <summary>
    ''' Left empty, and HasCustomScaling returns False for this view.
    ''' </summary>
    Public Sub ApplyCustomScaling(link As PrintableComponentLink) Implements IPrintable.ApplyCustomScaling
    End Sub

    ''' <summary>
    ''' Prints the on-screen map control itself, so the output follows its current data and expanded
    ''' nodes.
    ''' </summary>
    Public Sub Generate(link As PrintableComponentLink) Implements IPrintable.Generate
        link.Component = uiModbusMap
        link.CreateDocument()
    End Sub

    Public Function HasCustomScaling() As Boolean Implements IPrintable.HasCustomScaling
        Return False
    End Function

    Public Function GetReportTitle() As String Implements IPrintable.GetReportTitle
        Return String.Empty
    End Function

End Class
