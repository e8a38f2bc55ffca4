''' <summary>
''' Settings screen for the UVL_P block that turns on file/RAM/flash handling. It fills the screen
''' after initialization, refreshes it every 3000 ms, and shows UVL_P block help on request.
''' </summary>
Public Class UVL_Controller : Inherits BaseFileRamFlashSettingsController

	Private Const BlockName As String = "UVL_P"
	''' <summary>
	''' The property bag key is not the block name, so each can change without affecting the other.
	''' </summary>
	Private Const PropBagId As String = "UVL_Controller"
	Private WithEvents _view As UVL_View

	Public Sub New()
		MyBase.New()
	End Sub

#Region "Overrides"

	Protected Overrides Sub InitializeController(app As MainLibrary.IApplication, viewName As String, viewNameSuffix As String, viewText As String)
		MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
		' If the view is not a UVL_View, _view stays Nothing and block help is never wired.
		_view = TryCast(MyBase.View, UVL_View)
	End Sub

	Protected Overrides Sub OnEndInitialization()
		MyBase.OnEndInitialization()
		UpdateScreen()
		EnableFileRamFlash()

		MyBase.AutoRefreshTimeIntervalMS = 3000
		StartAutoRefresh()
	End Sub

	Protected Overrides ReadOnly Property PropertyBagID As String
		Get
			Return PropBagId
		End Get
	End Property

	Private Sub _view_ShowBlockHelp(sender As Object, e As System.EventArgs) Handles _view.ShowBlockHelp
		Call New MainLibrary.BlockHelpView().Show(CType(MyBase.View, IWin32Window), MyBase.App, BlockName)
	End Sub
#End Region

End Class
