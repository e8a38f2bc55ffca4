Imports Basler.BESTCOMSPro

''' <summary>
''' Application flow control for the product info view in ECS 2100
''' </summary>
Public Class ProductInfoController : Inherits MainLibrary.BaseDataController
    Private Const MAX_EXCITER_NAME_LENGTH As Integer = 12

    Private _app As MainLibrary.IApplication
    Dim _view As ProductInfoView

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ProductInfoController" /> class.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Initializes the controller.
    ''' </summary>
    ''' <param name="app">The parent application.</param>
    ''' <param name="viewname">The view name.</param>
    ''' <param name="viewnamesuffix">Suffix for view name.</param>
    ''' <param name="viewText">Text description for view.</param>
    Protected Overrides Sub InitializeController(app As MainLibrary.IApplication,
                                            viewname As String,
                                            viewnamesuffix As String,
                                            viewText As String)

        ' The base initialization runs before _app and _view are assigned.
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _app = app

        _view = TryCast(MyBase.View, ProductInfoView)

    End Sub

    Private Sub ProductInfoController_ScreenUpdated() Handles MyBase.ScreenUpdated
        ' Every screen update rebinds the view from the application's current ProductInfo.
        _view.BindData(MyBase.App.ProductInfo)
    End Sub

    Friend Sub UpdateExciterName(exciterName As String)
        Using screen As New MainLibrary.ModifyDescriptionDialog
            ' The dialog limits the exciter name to 12 characters.
            screen.MaxLength = MAX_EXCITER_NAME_LENGTH
            ' On cancel ProductInfo is left unchanged. On OK the edited text is written to
            ' ExciterName and the view is rebound at once, without waiting for a screen
            ' update.
            If screen.ShowDialog(Me.View, ml_string(203, "Exciter Name"), exciterName) = Windows.Forms.DialogResult.OK Then
                MyBase.App.ProductInfo.ExciterName = screen.Description
                _view.BindData(MyBase.App.ProductInfo)
            End If
        End Using
    End Sub

End Class
