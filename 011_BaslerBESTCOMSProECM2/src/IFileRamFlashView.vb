' Contract for a view that hands out its FileRamFlashUC and raises ConfigChanged with the new
' ConfigType.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Interface IFileRamFlashView
    Event ConfigChanged(ByVal sender As Object, ByVal configuration As ConfigType)
    Function GetFileRamFlashUC() As FileRamFlashUC
End Interface 'IFileRamFlashView
