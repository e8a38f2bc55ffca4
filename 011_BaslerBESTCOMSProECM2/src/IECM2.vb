Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities


''' <summary>
''' DataRecorders has a second overload that takes a ConfigType.
''' </summary>
Public Interface IECM2

    ReadOnly Property RTMBlock() As RTMBlock
    ReadOnly Property AutoTuneBlock() As AutoTuneBlock
    ReadOnly Property DataRecorders() As ccTool.App.DataLoggers
    ReadOnly Property DataRecorders(ByVal configuration As ConfigType) As ccTool.App.DataLoggers

End Interface
