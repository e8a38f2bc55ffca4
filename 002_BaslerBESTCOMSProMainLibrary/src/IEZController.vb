' Exposes a read-write ConfigType that an implementing controller works against.
Imports Basler.BESTCOMSPro.Utilities

Public Interface IEZController

    Property ConfigurationType() As ConfigType

End Interface
