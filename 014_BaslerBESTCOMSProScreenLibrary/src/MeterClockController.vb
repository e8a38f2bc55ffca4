' Shows the device controller's clock on a MeterClock view and lets the user edit it. The view is
' read-only below security level 2. This is set before base initialization and again on each
' security change. Each screen update rebinds the controller time, and the view's EditClock event
' opens a modal MeterClockEditor seeded with the view's current date and time.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class MeterClockController
  Inherits BaseEZMeterController

  Public Sub New()
    MyBase.New()
  End Sub

  Private WithEvents _view As MeterClock

  Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, viewText As String)
    ' The base View must be a MeterClock, or CType throws here.
    _view = CType(Me.View, MeterClock)
    _view.IsReadOnly = (app.SecurityLevel < 2)
    MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
  End Sub

  Private Sub MeterClockController_ScreenUpdated() Handles Me.ScreenUpdated
    _view.Bind(MyBase.App.ProductInfo.ControllerTime)
  End Sub

  Private Sub MeterClockController_SecurityLevelChanged(newSecurityLevel As Integer) Handles Me.SecurityLevelChanged
    _view.IsReadOnly = (MyBase.App.SecurityLevel < 2)
  End Sub

  Private Sub _view_EditClock() Handles _view.EditClock
    Using dlg As New MeterClockEditor
      dlg.ShowDialog(_view, MyBase.App, _view.DateValue, _view.TimeValue)
    End Using
  End Sub

End Class
