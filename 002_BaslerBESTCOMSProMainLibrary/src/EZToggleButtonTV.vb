' Toggle button backed by one Trigger setting and one Value setting. After each completed data
' update, the display follows Value, unless the base class reports an action in progress. When
' TimerPerformAction runs, turning on writes True to Trigger and turning off writes False to that
' same setting. Both helpers use the one Trigger context.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Public Class EZToggleButtonTV
    Inherits EZToggleButton
    Private Const CONTEXT_TRIGGER As String = "Trigger"
    Private Const CONTEXT_VALUE As String = "Value"

    Public Overrides Sub DXInitControl(ByVal iapp As IApplication, ByVal cfg As ConfigType, _
                                       ByVal dxChanged As EZDataExchangeSettings.DXControlDataChanged, _
                                       ByVal dxLogBlock As DXBlock)
        MyBase.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)

        ActionDelay = 500

    End Sub

    Public Overrides Sub DXEventUpdateComplete()

        MyBase.DXEventUpdateComplete()

        If PerformingAction Then Exit Sub

        Dim triggerStatus As String = GetCurrentValue(CONTEXT_TRIGGER)
        Dim valueStatus As String = GetCurrentValue(CONTEXT_VALUE)

        ' For example, Value "True" shows On and "False" shows Off. Text that CBool cannot convert
        ' throws.
        If CBool(valueStatus) = True Then
            SetDisplayMode(EzToggleButtonMode.On)
        Else
            SetDisplayMode(EzToggleButtonMode.Off)
        End If

    End Sub

    Protected Overrides Sub TimerPerformAction()
        If CurrentMode = EzToggleButtonMode.TurningOn Then

            SetOnTrigger(True)
        ElseIf CurrentMode = EzToggleButtonMode.TurningOff Then
            ' Turning off clears the shared Trigger instead of writing a separate off setting.
            SetOffTrigger(False)
        End If
    End Sub

    Private Sub SetOnTrigger(ByVal bTrue As Boolean)
        SetTrigger(bTrue, CONTEXT_TRIGGER)
    End Sub

    Private Sub SetOffTrigger(ByVal bTrue As Boolean)
        SetTrigger(bTrue, CONTEXT_TRIGGER)
    End Sub

    Private Sub SetTrigger(ByVal bTrue As Boolean, ByVal context As String)
        Dim db_ui As DB_UIBinding = App.GetDatabase().DB.GetDBObjDefFromContext(Me.ParentForm.Name, Me.Name, context)

        If db_ui IsNot Nothing Then
            ' Writes True or False as text. If no binding is found, the write is skipped.
            dxBlock.Update(db_ui.Key, CInt(db_ui.SubKey), bTrue.ToString, eDXFunctionCode.WriteTaggedSettings, Me)
        End If
    End Sub

End Class
