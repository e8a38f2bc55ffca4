<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MetricsView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents uiRxBytes As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiRxPackets As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalRTTimeouts As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalFinalPackets As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalErrorPackets As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalInvalidSettingTrans As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalValidTrans As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel1 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel2 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel3 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel4 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel5 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel6 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel7 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel8 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiOutstandingTrans As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel9 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTxBytes As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel10 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel11 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTxPackets As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel12 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiLatestTranRxQueueCount As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel14 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTxQueue As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel13 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiOutstandingTransID As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel16 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiLastValidTransID As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel15 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiSizeOfLastPacket As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel17 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel18 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel20 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnSizeOfLastRead As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnSizeOfLastWrite As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel19 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnSizeOfLastLLRead As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel22 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnMaxReadSize As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel21 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnLastLLReadTotal As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel23 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnLastLLTotalToRead As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel24 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnLLReadCounter As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel25 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnSizeOfLastLLWrite As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel26 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiConnLLWriteCounter As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel27 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiCommState As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel28 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiPrevCommState As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel29 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel31 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel33 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel35 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel37 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel39 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiMaxDataAckTime As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiMaxDataAckTimeTS As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiLastDataAckTime As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiMaxDataRxTime As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiMaxDataRxTimeTS As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiLastDataRxTime As Basler.BESTCOMSPro.CustomControls.BaslerLabel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MetricsView))
        Me.uiRxBytes = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiRxPackets = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalRTTimeouts = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalFinalPackets = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalErrorPackets = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalInvalidSettingTrans = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalValidTrans = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel1 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel2 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel3 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel4 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel5 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel6 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel7 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel8 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiOutstandingTrans = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel9 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTxBytes = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel10 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel11 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTxPackets = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel12 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiLatestTranRxQueueCount = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel14 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTxQueue = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel13 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiOutstandingTransID = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel16 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiLastValidTransID = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel15 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiSizeOfLastPacket = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel17 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel18 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnSizeOfLastRead = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel20 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnSizeOfLastWrite = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel19 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnSizeOfLastLLRead = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel22 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnMaxReadSize = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel21 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnLastLLReadTotal = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel23 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnLastLLTotalToRead = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel24 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnLLReadCounter = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel25 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnSizeOfLastLLWrite = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel26 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiConnLLWriteCounter = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel27 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiCommState = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel28 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiPrevCommState = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel29 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiMaxDataAckTime = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel31 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiMaxDataAckTimeTS = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel33 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiLastDataAckTime = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel35 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiLastDataRxTime = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel37 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiMaxDataRxTimeTS = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel39 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiMaxDataRxTime = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel30 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiPeakReadTime = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel34 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiLastReadTime = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalBytes = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTotalPackets = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel38 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel40 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiLastThruput = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel36 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiPeakThruput = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.BaslerLabel42 = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiReset = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uiRxBytes
        '
        resources.ApplyResources(Me.uiRxBytes, "uiRxBytes")
        Me.uiRxBytes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiRxBytes.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiRxBytes.Name = "uiRxBytes"
        '
        'uiRxPackets
        '
        resources.ApplyResources(Me.uiRxPackets, "uiRxPackets")
        Me.uiRxPackets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiRxPackets.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiRxPackets.Name = "uiRxPackets"
        '
        'uiTotalRTTimeouts
        '
        resources.ApplyResources(Me.uiTotalRTTimeouts, "uiTotalRTTimeouts")
        Me.uiTotalRTTimeouts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalRTTimeouts.ForeColor = System.Drawing.Color.Red
        Me.uiTotalRTTimeouts.Name = "uiTotalRTTimeouts"
        '
        'uiTotalFinalPackets
        '
        resources.ApplyResources(Me.uiTotalFinalPackets, "uiTotalFinalPackets")
        Me.uiTotalFinalPackets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalFinalPackets.ForeColor = System.Drawing.Color.Green
        Me.uiTotalFinalPackets.Name = "uiTotalFinalPackets"
        '
        'uiTotalErrorPackets
        '
        resources.ApplyResources(Me.uiTotalErrorPackets, "uiTotalErrorPackets")
        Me.uiTotalErrorPackets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalErrorPackets.ForeColor = System.Drawing.Color.Red
        Me.uiTotalErrorPackets.Name = "uiTotalErrorPackets"
        '
        'uiTotalInvalidSettingTrans
        '
        resources.ApplyResources(Me.uiTotalInvalidSettingTrans, "uiTotalInvalidSettingTrans")
        Me.uiTotalInvalidSettingTrans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalInvalidSettingTrans.ForeColor = System.Drawing.Color.Red
        Me.uiTotalInvalidSettingTrans.Name = "uiTotalInvalidSettingTrans"
        '
        'uiTotalValidTrans
        '
        resources.ApplyResources(Me.uiTotalValidTrans, "uiTotalValidTrans")
        Me.uiTotalValidTrans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalValidTrans.ForeColor = System.Drawing.Color.Green
        Me.uiTotalValidTrans.Name = "uiTotalValidTrans"
        '
        'BaslerLabel1
        '
        resources.ApplyResources(Me.BaslerLabel1, "BaslerLabel1")
        Me.BaslerLabel1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel1.Name = "BaslerLabel1"
        '
        'BaslerLabel2
        '
        resources.ApplyResources(Me.BaslerLabel2, "BaslerLabel2")
        Me.BaslerLabel2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel2.Name = "BaslerLabel2"
        '
        'BaslerLabel3
        '
        resources.ApplyResources(Me.BaslerLabel3, "BaslerLabel3")
        Me.BaslerLabel3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel3.Name = "BaslerLabel3"
        '
        'BaslerLabel4
        '
        resources.ApplyResources(Me.BaslerLabel4, "BaslerLabel4")
        Me.BaslerLabel4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel4.Name = "BaslerLabel4"
        '
        'BaslerLabel5
        '
        resources.ApplyResources(Me.BaslerLabel5, "BaslerLabel5")
        Me.BaslerLabel5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel5.Name = "BaslerLabel5"
        '
        'BaslerLabel6
        '
        resources.ApplyResources(Me.BaslerLabel6, "BaslerLabel6")
        Me.BaslerLabel6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel6.Name = "BaslerLabel6"
        '
        'BaslerLabel7
        '
        resources.ApplyResources(Me.BaslerLabel7, "BaslerLabel7")
        Me.BaslerLabel7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel7.Name = "BaslerLabel7"
        '
        'BaslerLabel8
        '
        resources.ApplyResources(Me.BaslerLabel8, "BaslerLabel8")
        Me.BaslerLabel8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel8.Name = "BaslerLabel8"
        '
        'uiOutstandingTrans
        '
        resources.ApplyResources(Me.uiOutstandingTrans, "uiOutstandingTrans")
        Me.uiOutstandingTrans.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiOutstandingTrans.ForeColor = System.Drawing.Color.Goldenrod
        Me.uiOutstandingTrans.Name = "uiOutstandingTrans"
        Me.uiOutstandingTrans.Tag = System.Drawing.Color.Yellow
        '
        'BaslerLabel9
        '
        resources.ApplyResources(Me.BaslerLabel9, "BaslerLabel9")
        Me.BaslerLabel9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel9.Name = "BaslerLabel9"
        '
        'uiTxBytes
        '
        resources.ApplyResources(Me.uiTxBytes, "uiTxBytes")
        Me.uiTxBytes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTxBytes.ForeColor = System.Drawing.Color.Blue
        Me.uiTxBytes.Name = "uiTxBytes"
        '
        'BaslerLabel10
        '
        resources.ApplyResources(Me.BaslerLabel10, "BaslerLabel10")
        Me.BaslerLabel10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel10.Name = "BaslerLabel10"
        '
        'BaslerLabel11
        '
        resources.ApplyResources(Me.BaslerLabel11, "BaslerLabel11")
        Me.BaslerLabel11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel11.Name = "BaslerLabel11"
        '
        'uiTxPackets
        '
        resources.ApplyResources(Me.uiTxPackets, "uiTxPackets")
        Me.uiTxPackets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTxPackets.ForeColor = System.Drawing.Color.Blue
        Me.uiTxPackets.Name = "uiTxPackets"
        '
        'BaslerLabel12
        '
        resources.ApplyResources(Me.BaslerLabel12, "BaslerLabel12")
        Me.BaslerLabel12.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel12.Name = "BaslerLabel12"
        '
        'uiLatestTranRxQueueCount
        '
        resources.ApplyResources(Me.uiLatestTranRxQueueCount, "uiLatestTranRxQueueCount")
        Me.uiLatestTranRxQueueCount.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLatestTranRxQueueCount.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiLatestTranRxQueueCount.Name = "uiLatestTranRxQueueCount"
        '
        'BaslerLabel14
        '
        resources.ApplyResources(Me.BaslerLabel14, "BaslerLabel14")
        Me.BaslerLabel14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel14.Name = "BaslerLabel14"
        '
        'uiTxQueue
        '
        resources.ApplyResources(Me.uiTxQueue, "uiTxQueue")
        Me.uiTxQueue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTxQueue.ForeColor = System.Drawing.Color.Blue
        Me.uiTxQueue.Name = "uiTxQueue"
        '
        'BaslerLabel13
        '
        resources.ApplyResources(Me.BaslerLabel13, "BaslerLabel13")
        Me.BaslerLabel13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel13.Name = "BaslerLabel13"
        '
        'uiOutstandingTransID
        '
        resources.ApplyResources(Me.uiOutstandingTransID, "uiOutstandingTransID")
        Me.uiOutstandingTransID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiOutstandingTransID.ForeColor = System.Drawing.Color.Goldenrod
        Me.uiOutstandingTransID.Name = "uiOutstandingTransID"
        Me.uiOutstandingTransID.Tag = System.Drawing.Color.Yellow
        '
        'BaslerLabel16
        '
        resources.ApplyResources(Me.BaslerLabel16, "BaslerLabel16")
        Me.BaslerLabel16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel16.Name = "BaslerLabel16"
        '
        'uiLastValidTransID
        '
        resources.ApplyResources(Me.uiLastValidTransID, "uiLastValidTransID")
        Me.uiLastValidTransID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLastValidTransID.ForeColor = System.Drawing.Color.Goldenrod
        Me.uiLastValidTransID.Name = "uiLastValidTransID"
        Me.uiLastValidTransID.Tag = System.Drawing.Color.Yellow
        '
        'BaslerLabel15
        '
        resources.ApplyResources(Me.BaslerLabel15, "BaslerLabel15")
        Me.BaslerLabel15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel15.Name = "BaslerLabel15"
        '
        'uiSizeOfLastPacket
        '
        resources.ApplyResources(Me.uiSizeOfLastPacket, "uiSizeOfLastPacket")
        Me.uiSizeOfLastPacket.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiSizeOfLastPacket.ForeColor = System.Drawing.Color.DarkCyan
        Me.uiSizeOfLastPacket.Name = "uiSizeOfLastPacket"
        '
        'BaslerLabel17
        '
        resources.ApplyResources(Me.BaslerLabel17, "BaslerLabel17")
        Me.BaslerLabel17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel17.Name = "BaslerLabel17"
        '
        'BaslerLabel18
        '
        resources.ApplyResources(Me.BaslerLabel18, "BaslerLabel18")
        Me.BaslerLabel18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel18.Name = "BaslerLabel18"
        '
        'uiConnSizeOfLastRead
        '
        resources.ApplyResources(Me.uiConnSizeOfLastRead, "uiConnSizeOfLastRead")
        Me.uiConnSizeOfLastRead.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnSizeOfLastRead.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiConnSizeOfLastRead.Name = "uiConnSizeOfLastRead"
        '
        'BaslerLabel20
        '
        resources.ApplyResources(Me.BaslerLabel20, "BaslerLabel20")
        Me.BaslerLabel20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel20.Name = "BaslerLabel20"
        '
        'uiConnSizeOfLastWrite
        '
        resources.ApplyResources(Me.uiConnSizeOfLastWrite, "uiConnSizeOfLastWrite")
        Me.uiConnSizeOfLastWrite.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnSizeOfLastWrite.ForeColor = System.Drawing.Color.Blue
        Me.uiConnSizeOfLastWrite.Name = "uiConnSizeOfLastWrite"
        '
        'BaslerLabel19
        '
        resources.ApplyResources(Me.BaslerLabel19, "BaslerLabel19")
        Me.BaslerLabel19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel19.Name = "BaslerLabel19"
        '
        'uiConnSizeOfLastLLRead
        '
        resources.ApplyResources(Me.uiConnSizeOfLastLLRead, "uiConnSizeOfLastLLRead")
        Me.uiConnSizeOfLastLLRead.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnSizeOfLastLLRead.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiConnSizeOfLastLLRead.Name = "uiConnSizeOfLastLLRead"
        '
        'BaslerLabel22
        '
        resources.ApplyResources(Me.BaslerLabel22, "BaslerLabel22")
        Me.BaslerLabel22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel22.Name = "BaslerLabel22"
        '
        'uiConnMaxReadSize
        '
        resources.ApplyResources(Me.uiConnMaxReadSize, "uiConnMaxReadSize")
        Me.uiConnMaxReadSize.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnMaxReadSize.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiConnMaxReadSize.Name = "uiConnMaxReadSize"
        '
        'BaslerLabel21
        '
        resources.ApplyResources(Me.BaslerLabel21, "BaslerLabel21")
        Me.BaslerLabel21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel21.Name = "BaslerLabel21"
        '
        'uiConnLastLLReadTotal
        '
        resources.ApplyResources(Me.uiConnLastLLReadTotal, "uiConnLastLLReadTotal")
        Me.uiConnLastLLReadTotal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnLastLLReadTotal.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiConnLastLLReadTotal.Name = "uiConnLastLLReadTotal"
        '
        'BaslerLabel23
        '
        resources.ApplyResources(Me.BaslerLabel23, "BaslerLabel23")
        Me.BaslerLabel23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel23.Name = "BaslerLabel23"
        '
        'uiConnLastLLTotalToRead
        '
        resources.ApplyResources(Me.uiConnLastLLTotalToRead, "uiConnLastLLTotalToRead")
        Me.uiConnLastLLTotalToRead.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnLastLLTotalToRead.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiConnLastLLTotalToRead.Name = "uiConnLastLLTotalToRead"
        '
        'BaslerLabel24
        '
        resources.ApplyResources(Me.BaslerLabel24, "BaslerLabel24")
        Me.BaslerLabel24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel24.Name = "BaslerLabel24"
        '
        'uiConnLLReadCounter
        '
        resources.ApplyResources(Me.uiConnLLReadCounter, "uiConnLLReadCounter")
        Me.uiConnLLReadCounter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnLLReadCounter.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiConnLLReadCounter.Name = "uiConnLLReadCounter"
        '
        'BaslerLabel25
        '
        resources.ApplyResources(Me.BaslerLabel25, "BaslerLabel25")
        Me.BaslerLabel25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel25.Name = "BaslerLabel25"
        '
        'uiConnSizeOfLastLLWrite
        '
        resources.ApplyResources(Me.uiConnSizeOfLastLLWrite, "uiConnSizeOfLastLLWrite")
        Me.uiConnSizeOfLastLLWrite.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnSizeOfLastLLWrite.ForeColor = System.Drawing.Color.Blue
        Me.uiConnSizeOfLastLLWrite.Name = "uiConnSizeOfLastLLWrite"
        '
        'BaslerLabel26
        '
        resources.ApplyResources(Me.BaslerLabel26, "BaslerLabel26")
        Me.BaslerLabel26.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel26.Name = "BaslerLabel26"
        '
        'uiConnLLWriteCounter
        '
        resources.ApplyResources(Me.uiConnLLWriteCounter, "uiConnLLWriteCounter")
        Me.uiConnLLWriteCounter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiConnLLWriteCounter.ForeColor = System.Drawing.Color.Blue
        Me.uiConnLLWriteCounter.Name = "uiConnLLWriteCounter"
        '
        'BaslerLabel27
        '
        resources.ApplyResources(Me.BaslerLabel27, "BaslerLabel27")
        Me.BaslerLabel27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel27.Name = "BaslerLabel27"
        '
        'uiCommState
        '
        resources.ApplyResources(Me.uiCommState, "uiCommState")
        Me.uiCommState.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiCommState.ForeColor = System.Drawing.Color.Red
        Me.uiCommState.Name = "uiCommState"
        '
        'BaslerLabel28
        '
        resources.ApplyResources(Me.BaslerLabel28, "BaslerLabel28")
        Me.BaslerLabel28.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel28.Name = "BaslerLabel28"
        '
        'uiPrevCommState
        '
        resources.ApplyResources(Me.uiPrevCommState, "uiPrevCommState")
        Me.uiPrevCommState.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiPrevCommState.ForeColor = System.Drawing.Color.Red
        Me.uiPrevCommState.Name = "uiPrevCommState"
        '
        'BaslerLabel29
        '
        resources.ApplyResources(Me.BaslerLabel29, "BaslerLabel29")
        Me.BaslerLabel29.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel29.Name = "BaslerLabel29"
        '
        'uiMaxDataAckTime
        '
        resources.ApplyResources(Me.uiMaxDataAckTime, "uiMaxDataAckTime")
        Me.uiMaxDataAckTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiMaxDataAckTime.ForeColor = System.Drawing.Color.DarkViolet
        Me.uiMaxDataAckTime.Name = "uiMaxDataAckTime"
        '
        'BaslerLabel31
        '
        resources.ApplyResources(Me.BaslerLabel31, "BaslerLabel31")
        Me.BaslerLabel31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel31.Name = "BaslerLabel31"
        '
        'uiMaxDataAckTimeTS
        '
        resources.ApplyResources(Me.uiMaxDataAckTimeTS, "uiMaxDataAckTimeTS")
        Me.uiMaxDataAckTimeTS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiMaxDataAckTimeTS.ForeColor = System.Drawing.Color.DarkViolet
        Me.uiMaxDataAckTimeTS.Name = "uiMaxDataAckTimeTS"
        '
        'BaslerLabel33
        '
        resources.ApplyResources(Me.BaslerLabel33, "BaslerLabel33")
        Me.BaslerLabel33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel33.Name = "BaslerLabel33"
        '
        'uiLastDataAckTime
        '
        resources.ApplyResources(Me.uiLastDataAckTime, "uiLastDataAckTime")
        Me.uiLastDataAckTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLastDataAckTime.ForeColor = System.Drawing.Color.DarkViolet
        Me.uiLastDataAckTime.Name = "uiLastDataAckTime"
        '
        'BaslerLabel35
        '
        resources.ApplyResources(Me.BaslerLabel35, "BaslerLabel35")
        Me.BaslerLabel35.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel35.Name = "BaslerLabel35"
        '
        'uiLastDataRxTime
        '
        resources.ApplyResources(Me.uiLastDataRxTime, "uiLastDataRxTime")
        Me.uiLastDataRxTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLastDataRxTime.ForeColor = System.Drawing.Color.DarkViolet
        Me.uiLastDataRxTime.Name = "uiLastDataRxTime"
        '
        'BaslerLabel37
        '
        resources.ApplyResources(Me.BaslerLabel37, "BaslerLabel37")
        Me.BaslerLabel37.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel37.Name = "BaslerLabel37"
        '
        'uiMaxDataRxTimeTS
        '
        resources.ApplyResources(Me.uiMaxDataRxTimeTS, "uiMaxDataRxTimeTS")
        Me.uiMaxDataRxTimeTS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiMaxDataRxTimeTS.ForeColor = System.Drawing.Color.DarkViolet
        Me.uiMaxDataRxTimeTS.Name = "uiMaxDataRxTimeTS"
        '
        'BaslerLabel39
        '
        resources.ApplyResources(Me.BaslerLabel39, "BaslerLabel39")
        Me.BaslerLabel39.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel39.Name = "BaslerLabel39"
        '
        'uiMaxDataRxTime
        '
        resources.ApplyResources(Me.uiMaxDataRxTime, "uiMaxDataRxTime")
        Me.uiMaxDataRxTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiMaxDataRxTime.ForeColor = System.Drawing.Color.DarkViolet
        Me.uiMaxDataRxTime.Name = "uiMaxDataRxTime"
        '
        'BaslerLabel30
        '
        resources.ApplyResources(Me.BaslerLabel30, "BaslerLabel30")
        Me.BaslerLabel30.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel30.Name = "BaslerLabel30"
        '
        'uiPeakReadTime
        '
        resources.ApplyResources(Me.uiPeakReadTime, "uiPeakReadTime")
        Me.uiPeakReadTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiPeakReadTime.ForeColor = System.Drawing.Color.Blue
        Me.uiPeakReadTime.Name = "uiPeakReadTime"
        '
        'BaslerLabel34
        '
        resources.ApplyResources(Me.BaslerLabel34, "BaslerLabel34")
        Me.BaslerLabel34.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel34.Name = "BaslerLabel34"
        '
        'uiLastReadTime
        '
        resources.ApplyResources(Me.uiLastReadTime, "uiLastReadTime")
        Me.uiLastReadTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLastReadTime.ForeColor = System.Drawing.Color.Blue
        Me.uiLastReadTime.Name = "uiLastReadTime"
        '
        'uiTotalBytes
        '
        resources.ApplyResources(Me.uiTotalBytes, "uiTotalBytes")
        Me.uiTotalBytes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalBytes.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiTotalBytes.Name = "uiTotalBytes"
        '
        'uiTotalPackets
        '
        resources.ApplyResources(Me.uiTotalPackets, "uiTotalPackets")
        Me.uiTotalPackets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiTotalPackets.ForeColor = System.Drawing.Color.LimeGreen
        Me.uiTotalPackets.Name = "uiTotalPackets"
        '
        'BaslerLabel38
        '
        resources.ApplyResources(Me.BaslerLabel38, "BaslerLabel38")
        Me.BaslerLabel38.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel38.Name = "BaslerLabel38"
        '
        'BaslerLabel40
        '
        resources.ApplyResources(Me.BaslerLabel40, "BaslerLabel40")
        Me.BaslerLabel40.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel40.Name = "BaslerLabel40"
        '
        'uiLastThruput
        '
        resources.ApplyResources(Me.uiLastThruput, "uiLastThruput")
        Me.uiLastThruput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiLastThruput.ForeColor = System.Drawing.Color.Blue
        Me.uiLastThruput.Name = "uiLastThruput"
        '
        'BaslerLabel36
        '
        resources.ApplyResources(Me.BaslerLabel36, "BaslerLabel36")
        Me.BaslerLabel36.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel36.Name = "BaslerLabel36"
        '
        'uiPeakThruput
        '
        resources.ApplyResources(Me.uiPeakThruput, "uiPeakThruput")
        Me.uiPeakThruput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiPeakThruput.ForeColor = System.Drawing.Color.Blue
        Me.uiPeakThruput.Name = "uiPeakThruput"
        '
        'BaslerLabel42
        '
        resources.ApplyResources(Me.BaslerLabel42, "BaslerLabel42")
        Me.BaslerLabel42.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.BaslerLabel42.Name = "BaslerLabel42"
        '
        'uiReset
        '
        resources.ApplyResources(Me.uiReset, "uiReset")
        Me.uiReset.Name = "uiReset"
        Me.uiReset.UseVisualStyleBackColor = True
        '
        'MetricsView
        '
        Me.AutoHidePortion = 0.5R
        Me.BackColor = System.Drawing.Color.Beige
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiReset)
        Me.Controls.Add(Me.BaslerLabel42)
        Me.Controls.Add(Me.BaslerLabel30)
        Me.Controls.Add(Me.uiPeakThruput)
        Me.Controls.Add(Me.BaslerLabel36)
        Me.Controls.Add(Me.uiPeakReadTime)
        Me.Controls.Add(Me.uiLastThruput)
        Me.Controls.Add(Me.BaslerLabel34)
        Me.Controls.Add(Me.uiLastReadTime)
        Me.Controls.Add(Me.BaslerLabel35)
        Me.Controls.Add(Me.uiLastDataRxTime)
        Me.Controls.Add(Me.BaslerLabel37)
        Me.Controls.Add(Me.uiMaxDataRxTimeTS)
        Me.Controls.Add(Me.BaslerLabel39)
        Me.Controls.Add(Me.uiMaxDataRxTime)
        Me.Controls.Add(Me.BaslerLabel33)
        Me.Controls.Add(Me.uiLastDataAckTime)
        Me.Controls.Add(Me.BaslerLabel31)
        Me.Controls.Add(Me.uiMaxDataAckTimeTS)
        Me.Controls.Add(Me.BaslerLabel29)
        Me.Controls.Add(Me.uiMaxDataAckTime)
        Me.Controls.Add(Me.BaslerLabel28)
        Me.Controls.Add(Me.uiPrevCommState)
        Me.Controls.Add(Me.BaslerLabel27)
        Me.Controls.Add(Me.uiCommState)
        Me.Controls.Add(Me.BaslerLabel26)
        Me.Controls.Add(Me.uiConnLLWriteCounter)
        Me.Controls.Add(Me.BaslerLabel25)
        Me.Controls.Add(Me.uiConnSizeOfLastLLWrite)
        Me.Controls.Add(Me.BaslerLabel24)
        Me.Controls.Add(Me.uiConnLLReadCounter)
        Me.Controls.Add(Me.BaslerLabel23)
        Me.Controls.Add(Me.uiConnLastLLTotalToRead)
        Me.Controls.Add(Me.BaslerLabel21)
        Me.Controls.Add(Me.uiConnLastLLReadTotal)
        Me.Controls.Add(Me.uiConnSizeOfLastWrite)
        Me.Controls.Add(Me.BaslerLabel22)
        Me.Controls.Add(Me.uiConnMaxReadSize)
        Me.Controls.Add(Me.BaslerLabel19)
        Me.Controls.Add(Me.uiConnSizeOfLastLLRead)
        Me.Controls.Add(Me.BaslerLabel20)
        Me.Controls.Add(Me.BaslerLabel18)
        Me.Controls.Add(Me.uiConnSizeOfLastRead)
        Me.Controls.Add(Me.BaslerLabel17)
        Me.Controls.Add(Me.BaslerLabel15)
        Me.Controls.Add(Me.uiSizeOfLastPacket)
        Me.Controls.Add(Me.BaslerLabel16)
        Me.Controls.Add(Me.uiLastValidTransID)
        Me.Controls.Add(Me.BaslerLabel13)
        Me.Controls.Add(Me.uiOutstandingTransID)
        Me.Controls.Add(Me.BaslerLabel12)
        Me.Controls.Add(Me.uiLatestTranRxQueueCount)
        Me.Controls.Add(Me.BaslerLabel14)
        Me.Controls.Add(Me.uiTxQueue)
        Me.Controls.Add(Me.uiTxPackets)
        Me.Controls.Add(Me.BaslerLabel10)
        Me.Controls.Add(Me.BaslerLabel11)
        Me.Controls.Add(Me.uiTxBytes)
        Me.Controls.Add(Me.BaslerLabel9)
        Me.Controls.Add(Me.uiOutstandingTrans)
        Me.Controls.Add(Me.BaslerLabel1)
        Me.Controls.Add(Me.BaslerLabel2)
        Me.Controls.Add(Me.BaslerLabel3)
        Me.Controls.Add(Me.BaslerLabel4)
        Me.Controls.Add(Me.BaslerLabel5)
        Me.Controls.Add(Me.BaslerLabel6)
        Me.Controls.Add(Me.BaslerLabel40)
        Me.Controls.Add(Me.BaslerLabel7)
        Me.Controls.Add(Me.BaslerLabel38)
        Me.Controls.Add(Me.BaslerLabel8)
        Me.Controls.Add(Me.uiTotalValidTrans)
        Me.Controls.Add(Me.uiTotalInvalidSettingTrans)
        Me.Controls.Add(Me.uiTotalErrorPackets)
        Me.Controls.Add(Me.uiTotalFinalPackets)
        Me.Controls.Add(Me.uiTotalRTTimeouts)
        Me.Controls.Add(Me.uiTotalPackets)
        Me.Controls.Add(Me.uiTotalBytes)
        Me.Controls.Add(Me.uiRxPackets)
        Me.Controls.Add(Me.uiRxBytes)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "MetricsView"
        Me.Opacity = 0.85R
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockBottom
        Me.TabText = "Metrics"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BaslerLabel30 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiPeakReadTime As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel34 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiLastReadTime As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalBytes As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiTotalPackets As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel38 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel40 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiLastThruput As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel36 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents uiPeakThruput As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Friend WithEvents BaslerLabel42 As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiReset As System.Windows.Forms.Button
End Class
