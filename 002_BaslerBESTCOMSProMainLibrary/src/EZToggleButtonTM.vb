' Toggle button that starts a device action by writing separate on and off trigger settings, and
' treats matching monitor settings as confirmation that the action is done. When the base class
' calls TimerPerformAction, it writes True to the trigger for the pending direction. After each
' completed data update, the four trigger and monitor values are read. Once the pair for that
' direction both read True, the trigger is cleared and the display returns to None. All writes go
' through SetTrigger, which finds this control's binding by form name, control name and context.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Public Class EZToggleButtonTM
    Inherits EZToggleButton
    ''' <summary>
    ''' Context names used to look up this control's bindings.
    ''' </summary>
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

        ' No status is checked while the base class reports an action in progress.
        If PerformingAction Then Exit Sub

        Dim triggerOnStatus As String = GetCurrentValue(CONTEXT_TRIGGERON)
        Dim monitorOnStatus As String = GetCurrentValue(CONTEXT_MONITORON)
        Dim triggerOffStatus As String = GetCurrentValue(CONTEXT_TRIGGEROFF)
        Dim monitorOffStatus As String = GetCurrentValue(CONTEXT_MONITOROFF)

        If ((CurrentMode = EzToggleButtonMode.TurningOff) Or _
            (CurrentMode = EzToggleButtonMode.TurningOn)) Then

            If CurrentMode = EzToggleButtonMode.TurningOn Then
                ' Both strings must convert to True. For example, trigger True with monitor False
                ' keeps waiting. CBool throws on text that is neither Boolean nor numeric.
                If ((CBool(monitorOnStatus) And CBool(triggerOnStatus)) = True) Then

                    SetOnTrigger(False)
                    SetDisplayMode(EzToggleButtonMode.None)

                End If
            ElseIf CurrentMode = EzToggleButtonMode.TurningOff Then
                If ((CBool(monitorOffStatus) And CBool(triggerOffStatus)) = True) Then

                    SetDisplayMode(EzToggleButtonMode.None)
                    SetOffTrigger(False)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only writes while a change is pending; in any other mode nothing is sent.
    ''' </summary>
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
            ' Writes the text True or False to the binding's key and subkey. If there is no
            ' binding for this context, the write is skipped silently.
            dxBlock.Update(db_ui.Key, CInt(db_ui.SubKey), bTrue.ToString, eDXFunctionCode.WriteTaggedSettings, Me)
        End If
    End Sub

End Class
