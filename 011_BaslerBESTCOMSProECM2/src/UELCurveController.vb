' Supplies the capability-curve base controller with UEL_P data: legends, a title, and visibility
' flags kept in user settings. It also supplies limit, transfer and trip point lists for each
' settings group. Each data method opens a UEL_LogicBlock for the current configuration type
' inside Using, so the block is disposed after every call. Each method maps the base SG1 to block
' SG1 and any other group to SG0, then copies the block's points into the base PQPoint type. An
' unassigned block yields an empty list rather than Nothing. UpdatePoint writes one edited point
' back through the same group mapping.
Imports Basler.BESTCOMSPro.Utilities

Public Class UELCurveController : Inherits BaseCapabilityCurveController

	Private Const UELBLOCKNAME As String = "UEL_P"
	Private Const PropBagId As String = "UEL_P"
	Private ReadOnly delimiter As String = " "
	''' <summary>
	''' Looked up once per instance. The curve legends join "Limit" and these with a space, giving
	''' "Limit SG0" and "Limit SG1" when the lookups return their default text.
	''' </summary>
	Private ReadOnly sg0Legend As String = MLString.ml_string(588, "SG0")
	Private ReadOnly sg1Legend As String = MLString.ml_string(589, "SG1")

	Public Sub New()
		MyBase.New()
	End Sub

#Region "Overrides"

	Protected Overrides ReadOnly Property BlockName As String
		Get
			Return UELBLOCKNAME
		End Get
	End Property

	Protected Overrides ReadOnly Property Curve1Legend As String
		Get
			Return String.Join(delimiter, New String() {MLString.ml_string(600, "Limit"), sg0Legend})
		End Get
	End Property

	Protected Overrides ReadOnly Property Curve2Legend As String
		Get
			Return String.Join(delimiter, New String() {MLString.ml_string(600, "Limit"), sg1Legend})
		End Get
	End Property

	Protected Overrides ReadOnly Property GraphTitle As String
		Get
			Return MLString.ml_string(605, "UEL Curve")
		End Get
	End Property

	Protected Overrides ReadOnly Property PropertyBagID As String
		Get
			Return PropBagId
		End Get
	End Property

	''' <summary>
	''' Reads and writes the shared user-settings object on every access, so the flag is not cached
	''' in this controller.
	''' </summary>
	Protected Overrides Property ShowSettingsGroup0Curve As Boolean
		Get
			Return ConfigSettings.UserSettings.Get().ECM2_LimitCurves.ShowUEL_Group0
		End Get
		Set(ByVal value As Boolean)
			ConfigSettings.UserSettings.Get().ECM2_LimitCurves.ShowUEL_Group0 = value
		End Set
	End Property

	Protected Overrides Property ShowSettingsGroup1Curve As Boolean
		Get
			Return ConfigSettings.UserSettings.Get().ECM2_LimitCurves.ShowUEL_Group1
		End Get
		Set(ByVal value As Boolean)
			ConfigSettings.UserSettings.Get().ECM2_LimitCurves.ShowUEL_Group1 = value
		End Set
	End Property

	Protected Overrides Function GetLimitCurveData(group As BaseCapabilityCurveController.SettingsGroup) As System.Collections.Generic.IEnumerable(Of BaseCapabilityCurveController.PQPoint)
		Using uel As New UEL_LogicBlock(App, ConfigurationType)
			' Defaulting to SG0 means any group value other than SG1 reads settings group 0.
			Dim sg As UEL_LogicBlock.SettingsGroup = UEL_LogicBlock.SettingsGroup.SG0
			Dim isAssigned As Boolean = uel.IsAssigned
			Dim result As New List(Of BaseCapabilityCurveController.PQPoint)

			If isAssigned Then
				If group = BaseCapabilityCurveController.SettingsGroup.SG1 Then
					sg = UEL_LogicBlock.SettingsGroup.SG1
				End If
				' The block and base PQPoint are separate types, so each point is rebuilt field by
				' field. The list holds these new objects, so it stays usable after the block is
				' disposed.
				Array.ForEach(uel.GetCurveList(sg).ToArray, Sub(pt) result.Add(New BaseCapabilityCurveController.PQPoint With {.P = pt.P, .Q = pt.Q}))
			End If
			Return result
		End Using
	End Function

	Protected Overrides Function GetTransferCurveData(group As BaseCapabilityCurveController.SettingsGroup) As System.Collections.Generic.IEnumerable(Of BaseCapabilityCurveController.PQPoint)
		Using uel As New UEL_LogicBlock(App, ConfigurationType)
			Dim sg As UEL_LogicBlock.SettingsGroup = UEL_LogicBlock.SettingsGroup.SG0
			Dim isAssigned As Boolean = uel.IsAssigned
			Dim result As New List(Of BaseCapabilityCurveController.PQPoint)

			If isAssigned Then
				If group = BaseCapabilityCurveController.SettingsGroup.SG1 Then
					sg = UEL_LogicBlock.SettingsGroup.SG1
				End If
				' Same assignment check, mapping and conversion as the limit curve, but sourced
				' from the transfer curve.
				Array.ForEach(uel.GetTransferCurve(sg).ToArray, Sub(pt) result.Add(New BaseCapabilityCurveController.PQPoint With {.P = pt.P, .Q = pt.Q}))
			End If
			Return result
		End Using
	End Function

	Protected Overrides Function GetTripCurveData(group As BaseCapabilityCurveController.SettingsGroup) As System.Collections.Generic.IEnumerable(Of BaseCapabilityCurveController.PQPoint)
		Using uel As New UEL_LogicBlock(App, ConfigurationType)
			Dim sg As UEL_LogicBlock.SettingsGroup = UEL_LogicBlock.SettingsGroup.SG0
			Dim isAssigned As Boolean = uel.IsAssigned
			Dim result As New List(Of BaseCapabilityCurveController.PQPoint)

			If isAssigned Then
				If group = BaseCapabilityCurveController.SettingsGroup.SG1 Then
					sg = UEL_LogicBlock.SettingsGroup.SG1
				End If
				' Same pattern again, sourced from the trip curve.
				Array.ForEach(uel.GetTripCurve(sg).ToArray, Sub(pt) result.Add(New BaseCapabilityCurveController.PQPoint With {.P = pt.P, .Q = pt.Q}))
			End If
			Return result
		End Using
	End Function

	''' <summary>
	''' Unlike the getters, this does not check IsAssigned. The range of pointNumber is left to
	''' UEL_LogicBlock.UpdatePoint.
	''' </summary>
	Protected Overrides Sub UpdatePoint(group As BaseCapabilityCurveController.SettingsGroup, pointNumber As Integer, point As BaseCapabilityCurveController.PQPoint)
		Using uel As New UEL_LogicBlock(App, ConfigurationType)
			Dim sg As UEL_LogicBlock.SettingsGroup = UEL_LogicBlock.SettingsGroup.SG0
			If group = BaseCapabilityCurveController.SettingsGroup.SG1 Then
				sg = UEL_LogicBlock.SettingsGroup.SG1
			End If
			uel.UpdatePoint(sg, pointNumber, New UEL_LogicBlock.PQPoint With {.P = point.P, .Q = point.Q})
		End Using
	End Sub

#End Region

End Class
