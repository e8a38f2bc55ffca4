Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Application flow control for the clock setup view in ECS 2100: each screen update shows the
''' PC's and the controller's clocks again.
''' </summary>
Friend Class ClockSetupController : Inherits BaseDataController

    Private Sub ClockSetupController_ScreenUpdated() Handles MyBase.ScreenUpdated
        CType(MyBase.View, ClockSetupView).RefreshClock()
    End Sub

End Class
