' Copies the connection's communication metrics into private fields and shows them as text on the
' metrics view. Each ScreenUpdated event reads the metrics from the application's connection, and
' UpdateViewControls then writes the stored values into the view's controls. When
' UpdateViewControls is called from another thread, it moves the work onto the view's UI thread.
' If the application is already connected at initialization, a 750 ms auto-refresh starts through
' the base controller. A ResetMetrics event from the view clears the connection's counters.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.DataLoggers
Imports Basler.BESTCOMSPro.Utilities


''' <summary>
''' Interface between data and views for the metrics screen.
''' </summary>
Public Class MetricsController : Inherits BaseDataController

#Region " Class Variables "
    ''' <summary>The auto-refresh period while connected, in milliseconds.</summary>
    Private Const MILLISECS_750 As Integer = 750
    ''' <summary>
    ''' Counters start at -1 in the constructor, so the view shows -1 until a value is copied in.
    ''' Fields that MetricsController_ScreenUpdated never assigns, such as _totalRTTimeouts,
    ''' _outstandingTrans and the queue counts, keep -1 for the life of the controller.
    ''' </summary>
    Private _txBytes As Long
    Private _txPackets As Long
    Private _rxBytes As Long
    Private _rxPackets As Long
    Private _totalBytes As Long
    Private _totalPackets As Long
    Private _totalRTTimeouts As Long
    Private _totalErrorPackets As Long
    Private _totalFinalPackets As Long
    Private _sizeOfLastPacket As Integer
    Private _lastReadTime As Integer
    Private _peakReadTime As Integer
    Private _totalInvalidTrans As Long
    Private _totalValidTrans As Long
    Private _outstandingTrans As Integer
    Private _txQueueCount As Integer
    Private _rxQueueCount As Integer
    Private _outstandingTransID As Integer
    Private _lastValidTransID As Integer
    Private _connSizeOfLastRead As Integer
    Private _connSizeOfLastLLRead As Integer
    Private _connLastLLReadTotal As Integer
    Private _connLastLLTotalToRead As Integer
    Private _connLLReadCounter As Long
    Private _connMaxReadSize As Integer
    Private _connSizeOfLastWrite As Integer
    Private _connSizeOfLastLLWrite As Integer
    Private _connLLWriteCounter As Long
    ''' <summary>
    ''' Timing values are shown as milliseconds, with an " ms" suffix added in UpdateViewControls.
    ''' Throughput is shown with no unit.
    ''' </summary>
    Private _maxDataAckTime As Double
    Private _maxDataAckTimeTS As DateTime
    Private _lastDataAckTime As Double
    Private _maxRTDataAckTime As Double
    Private _maxDataRxTime As Double
    Private _maxDataRxTimeTS As DateTime
    Private _lastDataRxTime As Double
    Private _lastThruput As Double
    Private _peakThruput As Double

    ''' <summary>
    ''' Set from the application in Initialize. While it is Nothing, updates only redisplay the
    ''' stored values and a reset request does nothing.
    ''' </summary>
    Private _connection As IConnection

    ''' <summary>
    ''' WithEvents lets _view_ResetMetrics handle the view's ResetMetrics event. The TryCast in
    ''' Initialize leaves this Nothing if the base view is not a MetricsView.
    ''' </summary>
    Private WithEvents _view As MetricsView


    Private _syncCommStateObj As New Object

#End Region

    ''' <summary>
    ''' Integer and Long counters start at -1, times and throughput at 0, and both timestamps at
    ''' construction time. A display before the first update shows exactly these values.
    ''' </summary>
    Sub New()
        MyBase.New()
        _txBytes = -1
        _txPackets = -1
        _rxBytes = -1
        _rxPackets = -1
        _totalBytes = -1
        _totalPackets = -1
        _totalRTTimeouts = -1
        _totalErrorPackets = -1
        _totalFinalPackets = -1
        _sizeOfLastPacket = -1
        _lastReadTime = -1
        _peakReadTime = -1
        _totalInvalidTrans = -1
        _totalValidTrans = -1
        _outstandingTrans = -1
        _txQueueCount = -1
        _rxQueueCount = -1
        _outstandingTransID = -1
        _lastValidTransID = -1
        _connSizeOfLastRead = -1
        _connSizeOfLastLLRead = -1
        _connLastLLReadTotal = -1
        _connLastLLTotalToRead = -1
        _connLLReadCounter = -1
        _connMaxReadSize = -1
        _connSizeOfLastWrite = -1
        _connSizeOfLastLLWrite = -1
        _connLLWriteCounter = -1
        _maxDataAckTime = 0
        _maxDataAckTimeTS = Now
        _lastDataAckTime = 0
        _maxRTDataAckTime = 0
        _maxDataRxTime = 0
        _maxDataRxTimeTS = Now
        _lastDataRxTime = 0
        _lastThruput = 0
        _peakThruput = 0
    End Sub

    ''' <summary>
    ''' The base initialization runs first, so MyBase.View exists before it is cast. The connection
    ''' is kept here for every later metrics read and reset.
    ''' </summary>
    Protected Overrides Sub Initialize(ByVal app As IApplication, ByVal viewNameSuffix As String, ByVal viewText As String, ByVal viewName As String, ByVal viewType As TreeViewCollection.TreeViewLoadType, ByVal controllerName As String, ByVal templateName As String)
        MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)
        _connection = app.Connection
        _view = TryCast(MyBase.View, MetricsView)

        ' If we're already connected, initialize the auto-refresh backstop
        If app.IsConnected Then
            ' The TimeSpan round trip yields 750.0, so the interval is 750 ms. When not connected,
            ' no refresh is started here.
            AutoRefreshTimeIntervalMS = (TimeSpan.FromMilliseconds(MILLISECS_750)).TotalMilliseconds
            StartAutoRefresh()
        End If
    End Sub

    ''' <summary>
    ''' Can be called from a worker thread. When InvokeRequired is true, it re-invokes itself
    ''' synchronously on the view's thread and returns. The second call sees InvokeRequired as false
    ''' and writes the controls.
    ''' </summary>
    Private Sub UpdateViewControls()
        If MyBase.View IsNot Nothing AndAlso CType(MyBase.View, Control).InvokeRequired Then
            CType(MyBase.View, Control).Invoke(New MethodInvoker(AddressOf UpdateViewControls))
            Return
        End If
        With _view
            .uiTxBytes.Text = _txBytes.ToString
            .uiTxPackets.Text = _txPackets.ToString
            .uiRxBytes.Text = _rxBytes.ToString
            .uiRxPackets.Text = _rxPackets.ToString
            .uiTotalBytes.Text = _totalBytes.ToString
            .uiTotalPackets.Text = _totalPackets.ToString
            .uiTotalRTTimeouts.Text = _totalRTTimeouts.ToString
            .uiTotalFinalPackets.Text = _totalFinalPackets.ToString()
            .uiTotalErrorPackets.Text = _totalErrorPackets.ToString()

            .uiTotalInvalidSettingTrans.Text = _totalInvalidTrans.ToString
            .uiTotalValidTrans.Text = _totalValidTrans.ToString
            .uiOutstandingTrans.Text = _outstandingTrans.ToString
            .uiTxQueue.Text = _txQueueCount.ToString
            .uiLatestTranRxQueueCount.Text = _rxQueueCount.ToString
            .uiLastValidTransID.Text = _lastValidTransID.ToString
            .uiOutstandingTransID.Text = _outstandingTransID.ToString
            .uiSizeOfLastPacket.Text = _sizeOfLastPacket.ToString
            .uiLastReadTime.Text = _lastReadTime.ToString
            .uiPeakReadTime.Text = _peakReadTime.ToString

            .uiConnSizeOfLastRead.Text = _connSizeOfLastRead.ToString()
            .uiConnSizeOfLastLLRead.Text = _connSizeOfLastLLRead.ToString()
            .uiConnLastLLReadTotal.Text = _connLastLLReadTotal.ToString()
            .uiConnLastLLTotalToRead.Text = _connLastLLTotalToRead.ToString()
            .uiConnLLReadCounter.Text = _connLLReadCounter.ToString()
            .uiConnMaxReadSize.Text = _connMaxReadSize.ToString()
            .uiConnSizeOfLastWrite.Text = _connSizeOfLastWrite.ToString()
            .uiConnSizeOfLastLLWrite.Text = _connSizeOfLastLLWrite.ToString()
            .uiConnLLWriteCounter.Text = _connLLWriteCounter.ToString()

            ' "0.00" gives two decimals, so 3.5 shows as "3.50 ms". Timestamps join the short date
            ' and the long time with a space.
            .uiMaxDataAckTime.Text = Format(_maxDataAckTime, "0.00") + " ms"
            .uiMaxDataAckTimeTS.Text = _maxDataAckTimeTS.ToShortDateString() & " " & _maxDataAckTimeTS.ToLongTimeString()
            .uiLastDataAckTime.Text = Format(_lastDataAckTime, "0.00") + " ms"
            .uiMaxDataRxTime.Text = Format(_maxDataRxTime, "0.00") + " ms"
            .uiMaxDataRxTimeTS.Text = _maxDataRxTimeTS.ToShortDateString() & " " & _maxDataRxTimeTS.ToLongTimeString()
            .uiLastDataRxTime.Text = Format(_lastDataRxTime, "0.00") + " ms"

            ' The "#" pattern rounds to a whole number and shows zero as an empty string. For
            ' example, 1234.6 gives "1235" and 0 gives "".
            .uiLastThruput.Text = Format(_lastThruput, "#")
            .uiPeakThruput.Text = Format(_peakThruput, "#")

        End With

    End Sub

    ''' <summary>
    ''' Handles the base controller's ScreenUpdated event by copying the connection's current
    ''' metrics. It refreshes the view even when no connection is held.
    ''' </summary>
    Private Sub MetricsController_ScreenUpdated() Handles Me.ScreenUpdated
        If _connection IsNot Nothing Then
            With _connection
                _txBytes = .Metrics.TxBytes
                _txPackets = .Metrics.TxPackets
                _rxBytes = .Metrics.RxBytes
                _rxPackets = .Metrics.RxPackets
                _totalBytes = .Metrics.TotalBytes
                _totalPackets = .Metrics.TotalPackets
                _totalErrorPackets = .Metrics.TotalErrorPackets
                _totalFinalPackets = .Metrics.TotalFinalPackets
                _totalInvalidTrans = .Metrics.TotalInvalidTrans
                _totalValidTrans = .Metrics.TotalValidTrans
                ' Not read from the metrics: the last valid transaction ID is set to -1 on every
                ' update.
                _lastValidTransID = -1
                _sizeOfLastPacket = .Metrics.SizeOfLastPacket
                _lastReadTime = .Metrics.LastReadTime
                _peakReadTime = .Metrics.PeakReadTime

                _connSizeOfLastRead = .Metrics.ConnSizeOfLastRead
                _connSizeOfLastLLRead = .Metrics.ConnSizeOfLastLLRead
                _connLastLLReadTotal = .Metrics.ConnLastLLReadTotal
                _connLastLLTotalToRead = .Metrics.ConnLastLLTotalToRead
                _connLLReadCounter = .Metrics.ConnLLReadCount
                _connMaxReadSize = .Metrics.ConnMaxReadSize
                _connSizeOfLastWrite = .Metrics.ConnSizeOfLastWrite
                _connSizeOfLastLLWrite = .Metrics.ConnSizeOfLastLLWrite
                _connLLWriteCounter = .Metrics.ConnLLWriteCount

                _maxDataAckTime = .Metrics.MaxDataAckTime
                _maxDataAckTimeTS = .Metrics.MaxDataAckTimeTS
                _lastDataAckTime = .Metrics.LastDataAckTime
                _maxRTDataAckTime = .Metrics.MaxRTDataAckTime

                _maxDataRxTime = .Metrics.MaxDataRxTime
                _maxDataRxTimeTS = .Metrics.MaxDataRxTimeTS
                _lastDataRxTime = .Metrics.LastDataRxTime

                _lastThruput = .Metrics.LastThruPut
                _peakThruput = .Metrics.PeakThruPut
            End With
        End If

        UpdateViewControls()

    End Sub

    ''' <summary>
    ''' Clears only the counters on the connection's metrics object. The stored fields and the view
    ''' keep their old values until the next ScreenUpdated copies them again.
    ''' </summary>
    Private Sub _view_ResetMetrics(ByVal sender As System.Object) Handles _view.ResetMetrics
        If _connection IsNot Nothing Then
            _connection.Metrics.Reset()
        End If
    End Sub

End Class
