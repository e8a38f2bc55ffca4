' A view that raises ConfigChanged with the affected configuration type and supplies its
' FileRamFlashUC control.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Interface IFileRamFlashView
    Event ConfigChanged(ByVal sender As Object, ByVal configuration As ConfigType)
    Function GetFileRamFlashUC() As FileRamFlashUC
End Interface
