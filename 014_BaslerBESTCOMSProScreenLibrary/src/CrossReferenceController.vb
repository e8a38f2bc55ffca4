' Exposes the device app's cross-reference report to its screen, fetching it after base
' initialization; the cast throws if the app does not implement IDeviceApp.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary


Public Class CrossReferenceController
	Inherits BaseDataController

	Private _utilityObject As CrossReferenceReport

	Protected Overrides Sub InitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)
		MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
		_utilityObject = DirectCast(app, IDeviceApp).CrossReferenceReport
	End Sub

	Friend ReadOnly Property UtilityObject As CrossReferenceReport
		Get
			Return _utilityObject
		End Get
	End Property
End Class
