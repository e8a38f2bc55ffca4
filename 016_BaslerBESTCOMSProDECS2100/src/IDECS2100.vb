Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The DECS-2100 application: the device application members, the ECM2 blocks (AutoTuneBlock,
''' RTMBlock, DataRecorders) and its own diagram view.
''' </summary>
Public Interface IDECS2100
    Inherits MainLibrary.IDeviceApp, ECM2.IECM2

    Shadows Function GetDiagramView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper

End Interface
