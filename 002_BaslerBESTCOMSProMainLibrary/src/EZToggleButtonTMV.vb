' Toggle button that switches a device setting through separate on and off trigger settings, each
' confirmed by its own monitor setting, and then shows the resulting state. TimerPerformAction
' writes True to the trigger for the pending direction. Each later completed data update checks
' whether that trigger and its monitor both read True. If so, it clears the triggers that are set
' and shows On or Off. While no change is pending, the Value setting alone decides the display.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Public Class EZToggleButtonTMV
    Inherits EZToggleButton
    Private Const CONTEXT_VALUE As String = "Value"
    Private Const CONTEXT_TRIGGERON As String = "TriggerOn"
    Private Const CONTEXT_MONITORON As String = "MonitorOn"
    Private Const CONTEXT_TRIGGEROFF As String = "TriggerOff"
    Private Const CONTEXT_MONITOROFF As String = "MonitorOff"

    Public Overrides Sub DXInitControl(ByVal iapp As IApplication, ByVal cfg As ConfigType, _
                                       ByVal dxChanged As EZDataExchangeSettings.DXControlDataChanged, _
                                       ByVal dxLogBlock As DXBlock)
        MyBase.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)

        ActionDelay = 500

    End Sub

    Public Overrides Sub DXEventUpdateComplete()

        MyBase.DXEventUpdateComplete()

        ' Status is not read while the base class reports an action in progress.
        If PerformingAction Then Exit Sub

        Dim valueStatus As String = GetCurrentValue(CONTEXT_VALUE)
        Dim triggerOnStatus As String = GetCurrentValue(CONTEXT_TRIGGERON)
        Dim monitorOnStatus As String = GetCurrentValue(CONTEXT_MONITORON)
        Dim triggerOffStatus As String = GetCurrentValue(CONTEXT_TRIGGEROFF)
        Dim monitorOffStatus As String = GetCurrentValue(CONTEXT_MONITOROFF)

        ' In any other mode, such as None, On or Off, the else branch below mirrors Value. So once
        ' the mode leaves TurningOn and TurningOff, only Value matters.
        If ((CurrentMode = EzToggleButtonMode.TurningOff) Or _
            (CurrentMode = EzToggleButtonMode.TurningOn)) Then

            If CurrentMode = EzToggleButtonMode.TurningOn Then
                ' Both strings must convert to True, or the button keeps waiting on later updates.
                ' CBool throws on text it cannot convert.
                If ((CBool(monitorOnStatus) And CBool(triggerOnStatus)) = True) Then
                    ' A leftover opposite trigger is also cleared, so neither trigger stays True
                    ' after the change. Turning off does the same for the on trigger.
                    If CBool(triggerOffStatus) Then SetOffTrigger(False)

                    SetOnTrigger(False)

                    ' Success shows the final state rather than None.
                    SetDisplayMode(EzToggleButtonMode.On)
                Else
                    'still trying to turn on; still not triggered as expected.
                End If
            ElseIf CurrentMode = EzToggleButtonMode.TurningOff Then
                If ((CBool(triggerOffStatus) And CBool(monitorOffStatus)) = True) Then
                    If CBool(triggerOnStatus) Then SetOnTrigger(False)

                    SetOffTrigger(False)

                    SetDisplayMode(EzToggleButtonMode.Off)
                Else
                    'still trying to turn off; still not triggered as expected.
                End If
            End If
        Else 'virgin state
            'if not triggering and not performing action.

            If CBool(valueStatus) = True Then
                ' For example, Value "True" shows On and "False" shows Off.
                SetDisplayMode(EzToggleButtonMode.On)
            Else
                SetDisplayMode(EzToggleButtonMode.Off)
            End If
        End If
    End Sub

    Protected Overrides Sub TimerPerformAction()
        If CurrentMode = EzToggleButtonMode.TurningOn Then

            SetOnTrigger(True)
        ElseIf CurrentMode = EzToggleButtonMode.TurningOff Then
            SetOffTrigger(True)
        End If
    End Sub

    Private Sub SetOnTrigger(ByVal bTrue As Boolean)
        SetTrigger(bTrue, CONTEXT_TRIGGERON)
    End Sub

    Private Sub SetOffTrigger(ByVal bTrue As Boolean)
        SetTrigger(bTrue, CONTEXT_TRIGGEROFF)
    End Sub

    Private Sub SetTrigger(ByVal bTrue As Boolean, ByVal context As String)
        Dim db_ui As DB_UIBinding = App.GetDatabase().DB.GetDBObjDefFromContext(Me.ParentForm.Name, Me.Name, context)

        If db_ui IsNot Nothing Then
            ' Sends the text True or False for the binding's key and subkey. With no binding for
            ' this context, nothing is written.
            dxBlock.Update(db_ui.Key, CInt(db_ui.SubKey), bTrue.ToString, eDXFunctionCode.WriteTaggedSettings, Me)
        End If
    End Sub

End Class
