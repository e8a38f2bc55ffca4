' Exposes, as a default indexed property, the data loggers for a given configuration type.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

Public Interface IECS2100

    Default ReadOnly Property DataRecorders(ByVal configuration As ConfigType) As ccTool.App.DataLoggers

End Interface
