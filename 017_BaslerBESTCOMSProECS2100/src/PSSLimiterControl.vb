' Declares a Friend class with no members, visible only within its own assembly.
Imports Basler.BESTCOMSPro.MainLibrary


Friend Class PSSLimiterControl

End Class
