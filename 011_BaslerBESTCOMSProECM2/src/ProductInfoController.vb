' Displays the application's product information and lets the user rename the exciter through a
' dialog limited to 24 characters. The view is rebound to App.ProductInfo each time the base
' controller raises ScreenUpdated and again after a confirmed rename.
Imports Basler.BESTCOMSPro.Utilities

Public Class ProductInfoController
  Inherits MainLibrary.BaseDataController

  Private Const MAX_EXCITER_NAME_LENGTH As Integer = 24

  Private _app As MainLibrary.IApplication
  Private _view As ProductInfoView

#Region " Initialization "

  Protected Overrides Sub InitializeController(app As MainLibrary.IApplication,
                         viewname As String,
                         viewnamesuffix As String,
                         viewText As String)
    MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

    _app = app

    _view = TryCast(View, ProductInfoView)
  End Sub

#End Region

  Private Sub ProductInfoController_ScreenUpdated() Handles MyBase.ScreenUpdated
    _view.BindData(App.ProductInfo)
  End Sub

  Friend Sub UpdateExciterName(exciterName As String)
    Using dlg As New MainLibrary.ModifyDescriptionDialog
      dlg.MaxLength = MAX_EXCITER_NAME_LENGTH
      ' Only an OK result stores the new name; cancelling leaves ExciterName and the view
      ' unchanged.
      If dlg.ShowDialog(View, ml_string(455, "Exciter Name"), exciterName) = Windows.Forms.DialogResult.OK Then
        App.ProductInfo.ExciterName = dlg.Description
        _view.BindData(App.ProductInfo)
      End If
    End Using
  End Sub

End Class
