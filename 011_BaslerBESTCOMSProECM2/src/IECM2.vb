Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities


''' <summary>
''' DataRecorders is the default property, with a second overload that takes a ConfigType.
''' </summary>
Public Interface IECM2

    ReadOnly Property RTMBlock() As RTMBlock
    ReadOnly Property AutoTuneBlock() As AutoTuneBlock
    Default ReadOnly Property DataRecorders() As ccTool.App.DataLoggers
    Default ReadOnly Property DataRecorders(ByVal configuration As ConfigType) As ccTool.App.DataLoggers

End Interface
