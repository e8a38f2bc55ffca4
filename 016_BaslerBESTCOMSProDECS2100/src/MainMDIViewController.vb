' Specializes the shared main MDI view controller so that every version-check rule passes.
Imports Basler.BESTCOMSPro

Public Class MainMDIViewController
    Inherits MainLibrary.MainMDIViewController

    Public Sub New()
    End Sub

    Protected Overrides Function ProcessVersionCheckRule(ByVal ruleName As String) As Boolean
        ' Returns True for any rule name, including empty or Nothing.
        ProcessVersionCheckRule = True
    End Function

End Class
