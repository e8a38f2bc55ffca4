''' <summary>
''' Class to store the communications metrics whose values we need to calculate based on data obtained elsewhere in the flow of communications.
''' </summary>
Public Class CommMetrics

#Region "Member Variables"

    ''' <summary>
    ''' Every counter starts at -1, meaning no value has been set yet. Reset restores that state,
    ''' and SumOfSet relies on it.
    ''' </summary>
    Private _txBytes As Long = -1        ' Physical layer
    Private _txPackets As Long = -1      ' Physical layer
    Private _rxBytes As Long = -1        ' Physical layer
    Private _rxPackets As Long = -1      ' Physical layer
    ''' <summary>
    ''' The two totals are derived. The Tx and Rx setters recompute them through UpdateTotals, and
    ''' TotalBytes and TotalPackets have no setters.
    ''' </summary>
    Private _totalBytes As Long = -1     ' Totals tx/rx 
    Private _totalPackets As Long = -1   ' Totals tx/rx 
    Private _totalErrorPackets As Long = -1   ' Packets received with errors 
    Private _totalKeepAlivePackets As Long = -1   ' Total number of keep alive packets received from the meter since reset
    Private _totalFinalPackets As Long = -1   ' Total number of final packets received from the meter since reset
    Private _sizeOfLastPacket As Integer = -1
    Private _lastReadTime As Integer = -1
    ''' <summary>
    ''' Only the LastReadTime setter raises this value, and nothing but Reset lowers it.
    ''' </summary>
    Private _peakReadTime As Integer = -1
    Private _totalInvalidTrans As Long = -1
    Private _totalValidTrans As Long = -1

    ' Connection-level members
    Private _connSizeOfLastRead As Integer = -1
    Private _connSizeOfLastLLRead As Integer = -1
    Private _connLastLLReadTotal As Integer = -1       ' Total received of last transaction (before next is sent)
    Private _connLastLLTotalToRead As Integer = -1    ' Total number to be read during the entire transaction (before next is sent)
    Private _connLLReadCount As Long = -1
    ''' <summary>
    ''' Reset leaves this field at its last value.
    ''' </summary>
    Private _connMaxReadSize As Integer = -1
    Private _connSizeOfLastWrite As Integer = -1 ' Connection level raw number/byte count.
    Private _connSizeOfLastLLWrite As Integer = -1
    Private _connLLWriteCount As Long = -1

    Private _syncCommStateChanged As New Object

    ''' <summary>
    ''' These ack and receive times and their time stamps start at 0 and the current time rather
    ''' than -1. They change only through their own setters and keep their values across Reset.
    ''' </summary>
    Private _maxDataAckTime As Double = 0.0
    Private _maxDataAckTimeTS As DateTime = Now
    Private _lastDataAckTime As Double = 0.0
    Private _maxRTDataAckTime As Double = 0.0
    Private _maxDataRxTime As Double = 0.0
    Private _maxDataRxTimeTS As DateTime = Now
    Private _lastDataRxTime As Double = 0.0
    ''' <summary>
    ''' The peak starts at -1, so the first non-negative value set through LastThruPut becomes the
    ''' peak.
    ''' </summary>
    Private _lastThruPut As Double = -1.0    ' Bytes/sec
    Private _peakThruPut As Double = -1.0    ' Bytes/sec

#End Region

#Region "Public Properties"

    Public Property TxBytes() As Long
        Get
            Return _txBytes
        End Get
        Set(ByVal value As Long)
            ' Setting either side refreshes both totals, so TotalBytes and TotalPackets always
            ' reflect the latest inputs.
            _txBytes = value
            UpdateTotals()
        End Set
    End Property

    Public Property TxPackets() As Long
        Get
            Return _txPackets
        End Get
        Set(ByVal value As Long)
            _txPackets = value
            UpdateTotals()
        End Set
    End Property

    Public Property RxBytes() As Long
        Get
            Return _rxBytes
        End Get
        Set(ByVal value As Long)
            _rxBytes = value
            UpdateTotals()
        End Set
    End Property

    Public Property RxPackets() As Long
        Get
            Return _rxPackets
        End Get
        Set(ByVal value As Long)
            _rxPackets = value
            UpdateTotals()
        End Set
    End Property

    ''' <summary>
    ''' Stays -1 until at least one of TxBytes or RxBytes is 0 or more.
    ''' </summary>
    Public ReadOnly Property TotalBytes() As Long
        Get
            Return _totalBytes
        End Get
    End Property

    ''' <summary>
    ''' Stays -1 until at least one of TxPackets or RxPackets is 0 or more.
    ''' </summary>
    Public ReadOnly Property TotalPackets() As Long
        Get
            Return _totalPackets
        End Get
    End Property

    Public Property TotalErrorPackets() As Long
        Get
            Return _totalErrorPackets
        End Get
        Set(ByVal value As Long)
            _totalErrorPackets = value
        End Set
    End Property

    Public Property TotalKeepAlivePackets() As Long
        Get
            Return _totalKeepAlivePackets
        End Get
        Set(ByVal value As Long)
            _totalKeepAlivePackets = value
        End Set
    End Property

    Public Property TotalFinalPackets() As Long
        Get
            Return _totalFinalPackets
        End Get
        Set(ByVal value As Long)
            _totalFinalPackets = value
        End Set
    End Property

    Public Property SizeOfLastPacket() As Integer
        Get
            Return _sizeOfLastPacket
        End Get
        Set(ByVal value As Integer)
            _sizeOfLastPacket = value
        End Set
    End Property

    Public Property LastReadTime() As Integer
        Get
            Return _lastReadTime
        End Get
        Set(ByVal value As Integer)
            _lastReadTime = value
            ' Setting 40 then 25 leaves PeakReadTime at 40. The first value of 0 or above replaces
            ' the initial -1.
            If _lastReadTime > _peakReadTime Then
                _peakReadTime = _lastReadTime
            End If
        End Set
    End Property

    Public ReadOnly Property PeakReadTime() As Integer
        Get
            Return _peakReadTime
        End Get
    End Property

    Public Property TotalInvalidTrans() As Long
        Get
            Return _totalInvalidTrans
        End Get
        Set(ByVal value As Long)
            _totalInvalidTrans = value
        End Set
    End Property

    Public Property TotalValidTrans() As Long
        Get
            Return _totalValidTrans
        End Get
        Set(ByVal value As Long)
            _totalValidTrans = value
        End Set
    End Property

    Public Property ConnSizeOfLastRead() As Integer
        Get
            Return _connSizeOfLastRead
        End Get
        Set(ByVal value As Integer)
            _connSizeOfLastRead = value
        End Set
    End Property

    Public Property ConnSizeOfLastLLRead() As Integer
        Get
            Return _connSizeOfLastLLRead
        End Get
        Set(ByVal value As Integer)
            _connSizeOfLastLLRead = value
        End Set
    End Property

    Public Property ConnLastLLReadTotal() As Integer
        Get
            Return _connLastLLReadTotal
        End Get
        Set(ByVal value As Integer)
            _connLastLLReadTotal = value
        End Set
    End Property

    Public Property ConnLastLLTotalToRead() As Integer
        Get
            Return _connLastLLTotalToRead
        End Get
        Set(ByVal value As Integer)
            _connLastLLTotalToRead = value
        End Set
    End Property
    Public Property ConnLLReadCount() As Long
        Get
            Return _connLLReadCount
        End Get
        Set(ByVal value As Long)
            _connLLReadCount = value
        End Set
    End Property

    Public Property ConnMaxReadSize() As Integer
        Get
            Return _connMaxReadSize
        End Get
        Set(ByVal value As Integer)
            _connMaxReadSize = value
        End Set
    End Property

    Public Property ConnSizeOfLastWrite() As Integer
        Get
            Return _connSizeOfLastWrite
        End Get
        Set(ByVal value As Integer)
            _connSizeOfLastWrite = value
        End Set
    End Property

    Public Property ConnSizeOfLastLLWrite() As Integer
        Get
            Return _connSizeOfLastLLWrite
        End Get
        Set(ByVal value As Integer)
            _connSizeOfLastLLWrite = value
        End Set
    End Property

    Public Property ConnLLWriteCount() As Long
        Get
            Return _connLLWriteCount
        End Get
        Set(ByVal value As Long)
            _connLLWriteCount = value
        End Set
    End Property


    ''' <summary>
    ''' Unlike PeakReadTime and PeakThruPut, this maximum is not derived from its matching last
    ''' value. It changes only when this setter is called, not when LastDataAckTime is set.
    ''' </summary>
    Public Property MaxDataAckTime() As Double
        Get
            Return _maxDataAckTime
        End Get
        Set(ByVal value As Double)
            _maxDataAckTime = value
        End Set
    End Property

    Public Property MaxDataAckTimeTS() As DateTime
        Get
            Return _maxDataAckTimeTS
        End Get
        Set(ByVal value As DateTime)
            _maxDataAckTimeTS = value
        End Set
    End Property

    Public Property LastDataAckTime() As Double
        Get
            Return _lastDataAckTime
        End Get
        Set(ByVal value As Double)
            _lastDataAckTime = value
        End Set
    End Property

    Public Property MaxRTDataAckTime() As Double
        Get
            Return _maxRTDataAckTime
        End Get
        Set(ByVal value As Double)
            _maxRTDataAckTime = value
        End Set
    End Property

    ''' <summary>
    ''' Like MaxDataAckTime, this changes only through its own setter, not when LastDataRxTime is
    ''' set.
    ''' </summary>
    Public Property MaxDataRxTime() As Double
        Get
            Return _maxDataRxTime
        End Get
        Set(ByVal value As Double)
            _maxDataRxTime = value
        End Set
    End Property

    Public Property MaxDataRxTimeTS() As DateTime
        Get
            Return _maxDataRxTimeTS
        End Get
        Set(ByVal value As DateTime)
            _maxDataRxTimeTS = value
        End Set
    End Property

    Public Property LastDataRxTime() As Double
        Get
            Return _lastDataRxTime
        End Get
        Set(ByVal value As Double)
            _lastDataRxTime = value
        End Set
    End Property

    Public Property LastThruPut() As Double
        Get
            Return _lastThruPut
        End Get
        Set(ByVal value As Double)
            _lastThruPut = value
            ' Math.Max keeps the highest throughput seen, so 500 then 300 leaves the peak at 500,
            ' and setting -1 afterwards does not lower it.
            _peakThruPut = Math.Max(_lastThruPut, _peakThruPut)
        End Set
    End Property

    Public ReadOnly Property PeakThruPut() As Double
        Get
            Return _peakThruPut
        End Get
    End Property

#End Region

#Region "Public Methods"


    ''' <summary>
    ''' Returns the counters, throughput figures and read-time peak to -1. The totals are set
    ''' directly to -1, which matches what UpdateTotals would give with all four inputs at -1.
    ''' </summary>
    Public Sub Reset()
        _txBytes = -1
        _txPackets = -1
        _rxBytes = -1
        _rxPackets = -1
        _totalBytes = -1
        _totalPackets = -1
        _totalErrorPackets = -1
        _totalKeepAlivePackets = -1
        _totalFinalPackets = -1
        _sizeOfLastPacket = -1
        _lastReadTime = -1
        _peakReadTime = -1
        _totalInvalidTrans = -1
        _totalValidTrans = -1
        _connSizeOfLastRead = -1
        _connSizeOfLastLLRead = -1
        _connLastLLReadTotal = -1
        _connLastLLTotalToRead = -1
        _connLLReadCount = -1
        _connSizeOfLastWrite = -1
        _connSizeOfLastLLWrite = -1
        _connLLWriteCount = -1
        _lastThruPut = -1.0
        _peakThruPut = -1.0
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Called from each Tx and Rx setter after the new value is stored, reading the inputs back
    ''' through the properties.
    ''' </summary>
    Private Sub UpdateTotals()
        _totalBytes = SumOfSet(TxBytes, RxBytes)
        _totalPackets = SumOfSet(TxPackets, RxPackets)
    End Sub

    ''' <summary>
    ''' Adds two counters while treating -1 as unset. If both are unset the result is -1; otherwise
    ''' a negative side counts as 0. So Tx 100 with Rx -1 gives 100, and Tx 100 with Rx 20 gives
    ''' 120.
    ''' </summary>
    Private Shared Function SumOfSet(ByVal a As Long, ByVal b As Long) As Long
        If a < 0 AndAlso b < 0 Then
            Return -1
        End If
        Return Math.Max(a, 0) + Math.Max(b, 0)
    End Function

#End Region

End Class
