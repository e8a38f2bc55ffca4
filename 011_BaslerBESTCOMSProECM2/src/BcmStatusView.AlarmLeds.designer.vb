Imports Basler.BESTCOMSPro.MainLibrary

Partial Class BcmStatusView
    Inherits BaseMeterView

    Implements BridgeStatusController.IBridgeStatusView

    Private components As System.ComponentModel.IContainer

    Private WithEvents uiNotExecutingAlarm As EZMeterLEDNormal
    Private WithEvents uiAcStuckClosedAlarm As EZMeterLEDNormal
    Private WithEvents uiAcStuckOpenAlarm As EZMeterLEDNormal
    Private WithEvents uiDcStuckClosedAlarm As EZMeterLEDNormal
    Private WithEvents uiCurrentNotZeroAlarm As EZMeterLEDNormal
    Private WithEvents uiPosCurrentNotZeroAlarm As EZMeterLEDNormal
    Private WithEvents uiNegCurrentNotZeroAlarm As EZMeterLEDNormal
    Private WithEvents uiBadSSAlarm As EZMeterLEDNormal
    Private WithEvents uiTrippedAlarm As EZMeterLEDNormal
    Private WithEvents uiLinkLossAlarm As EZMeterLEDNormal
    Private WithEvents uiFanLossAlarm As EZMeterLEDNormal
    Private WithEvents uiAmbientOverTempAlarm As EZMeterLEDNormal
    Private WithEvents uiDcStuckOpenAlarm As EZMeterLEDNormal
    Private WithEvents uiCoolingLossAlarm As EZMeterLEDNormal
    Private WithEvents uiFV1RangeAlarm As EZMeterLEDNormal
    Private WithEvents uiFV2RangeAlarm As EZMeterLEDNormal
    Private WithEvents uiFV3RangeAlarm As EZMeterLEDNormal
    Private WithEvents uiFV4RangeAlarm As EZMeterLEDNormal
    Private WithEvents uiXferMainFanAlarm As EZMeterLEDNormal
    Private WithEvents uiMainFanStuckOffAlarm As EZMeterLEDNormal
    Private WithEvents uiMainFanStuckOnAlarm As EZMeterLEDNormal
    Private WithEvents uiXferBackupFanAlarm As EZMeterLEDNormal
    Private WithEvents uiBackupFanStuckOffAlarm As EZMeterLEDNormal
    Private WithEvents uiBackupFanStuckOnAlarm As EZMeterLEDNormal
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiApDisabledAlarm As EZMeterLEDNormal
    Private WithEvents uiAnDisabledAlarm As EZMeterLEDNormal
    Private WithEvents uiApConductingAlarm As EZMeterLEDNormal
    Private WithEvents uiAnConductingAlarm As EZMeterLEDNormal
    Private WithEvents uiApHighTempAlarm As EZMeterLEDNormal
    Private WithEvents uiAnHighTempAlarm As EZMeterLEDNormal
    Private WithEvents uiApLowTempAlarm As EZMeterLEDNormal
    Private WithEvents uiAnLowTempAlarm As EZMeterLEDNormal
    Private WithEvents uiCsAFailAlarm As EZMeterLEDNormal
    Private WithEvents uiLineFuseAAlarm As EZMeterLEDNormal
    Private WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiBpDisabledAlarm As EZMeterLEDNormal
    Private WithEvents uiBnDisabledAlarm As EZMeterLEDNormal
    Private WithEvents uiBpConductingAlarm As EZMeterLEDNormal
    Private WithEvents uiBnConductingAlarm As EZMeterLEDNormal
    Private WithEvents uiBpHighTempAlarm As EZMeterLEDNormal
    Private WithEvents uiBnHighTempAlarm As EZMeterLEDNormal
    Private WithEvents uiBpLowTempAlarm As EZMeterLEDNormal
    Private WithEvents uiBnLowTempAlarm As EZMeterLEDNormal
    Private WithEvents uiCsBFailAlarm As EZMeterLEDNormal
    Private WithEvents uiLineFuseBAlarm As EZMeterLEDNormal
    Private WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiCpDisabledAlarm As EZMeterLEDNormal
    Private WithEvents uiCnDisabledAlarm As EZMeterLEDNormal
    Private WithEvents uiCpConductingAlarm As EZMeterLEDNormal
    Private WithEvents uiCnConductingAlarm As EZMeterLEDNormal
    Private WithEvents uiCpHighTempAlarm As EZMeterLEDNormal
    Private WithEvents uiCnHighTempAlarm As EZMeterLEDNormal
    Private WithEvents uiCpLowTempAlarm As EZMeterLEDNormal
    Private WithEvents uiCnLowTempAlarm As EZMeterLEDNormal
    Private WithEvents uiCsCFailAlarm As EZMeterLEDNormal
    Private WithEvents uiLineFuseCAlarm As EZMeterLEDNormal
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiRtd1OpenAlarm As EZMeterLEDNormal
    Private WithEvents uiRtd1ShortAlarm As EZMeterLEDNormal
End Class
