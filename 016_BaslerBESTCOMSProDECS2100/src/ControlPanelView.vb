' A settings view that passes user actions (start, stop, and raise/lower presses for four setpoint
' modes) to a ControlPanelController, and takes status calls back from it to set LEDs and enable
' or disable buttons. Initialize must receive a ControlPanelController before any handler acts;
' otherwise the stored controller stays Nothing and every handler does nothing. The raise/lower
' buttons send True to the controller on MouseDown and False on MouseUp. Each limit method also
' sends False when it disables a button. When the view is first shown, column widths are lined up
' within three groups of tables. Disposal drops the controller reference and the tooltip.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

Public Class ControlPanelView : Inherits BaseSettingsView
    ''' <summary>
    ''' Set only by Initialize and cleared on Disposed. Every handler and limit method checks it for
    ''' Nothing before calling the controller.
    ''' </summary>
    Private _controller As ControlPanelController
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        MyBase.Initialize(controller)
        ' TryCast yields Nothing instead of throwing when the controller is some other
        ' BaseController type, so the view stays inert rather than failing.
        _controller = TryCast(controller, ControlPanelController)
    End Sub

    ''' <summary>
    ''' Clearing the controller here makes any event that arrives late fall through the Nothing
    ''' checks. The tooltip is disposed once and then nulled, so a second call skips it.
    ''' </summary>
    Private Sub ControlPanelView_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _controller = Nothing
        If Me.uiToolTip IsNot Nothing Then
            Me.uiToolTip.Dispose()
            Me.uiToolTip = Nothing
        End If
    End Sub

#Region " Start/Stop "
    ''' <summary>
    ''' Sets both the picture-button state kept by Utils and the control's own Enabled flag. The
    ''' click handlers test only the Utils state, so both must be changed together.
    ''' </summary>
    Friend Sub SetStartStopEnabled(ByVal enable As Boolean)
        Call Utils.EnablePicButton(Me.uiStart, enable)
        Call Utils.EnablePicButton(Me.uiStop, enable)
        Me.uiStart.Enabled = enable
        Me.uiStop.Enabled = enable
    End Sub

    Private Sub uiStart_Click(sender As Object, e As EventArgs) Handles uiStart.Click
        ' The test uses the picture-button state from SetStartStopEnabled, not Enabled, so a click
        ' only goes through after that state is on.
        If Utils.IsPicButtonEnabled(Me.uiStart) AndAlso _controller IsNot Nothing Then
            _controller.FireStartEvent()
        End If
    End Sub

    Private Sub uiStop_Click(sender As Object, e As EventArgs) Handles uiStop.Click
        If Utils.IsPicButtonEnabled(Me.uiStop) AndAlso _controller IsNot Nothing Then
            _controller.FireStopEvent()
        End If
    End Sub

#End Region

#Region " Table sync functions "
    ''' <summary>
    ''' Lines up columns across related tables. For each group, it takes the widest control width
    ''' per column index over all tables, adds the space padding, and applies that one list to every
    ''' table in the group. Example: if column 0 is widest at 80 px in the manual setpoint table,
    ''' then with space = 12 all four setpoint tables get column 0 = 92. Layout is suspended for the
    ''' whole run, so the three groups are applied before a single relayout.
    ''' </summary>
    Friend Sub SyncTableColumns(Optional ByVal space As Integer = 12)
        'Gather widths from setpoint tables
        Me.SuspendLayout()
        ' The width list is indexed by column, so every table in a group is expected to share the
        ' same column order.
        Dim columnWidths As List(Of Integer) = TableLayoutPanelUtils.GetTableMaxColumnWidthsFromControls(New TableLayoutPanel() _
                                                                                                        {Me.uiAutoModeSetpointTable, _
                                                                                                         Me.uiManualModeSetpointTable, _
                                                                                                         Me.uiVarModeSetpointTable, _
                                                                                                         Me.uiPFModeSetpointTable})
        ' Padding goes on after the maximum is found, so each column gets exactly space extra
        ' pixels whatever table set the width.
        For i As Integer = 0 To columnWidths.Count - 1
            columnWidths(i) = columnWidths(i) + space
        Next

        'set setpoint tables
        TableLayoutPanelUtils.SetTableColumnWidths(columnWidths, New TableLayoutPanel() _
                                                   {Me.uiAutoModeSetpointTable, _
                                                    Me.uiManualModeSetpointTable, _
                                                    Me.uiVarModeSetpointTable, _
                                                    Me.uiPFModeSetpointTable})

        'gather setpoint master table
        columnWidths = TableLayoutPanelUtils.GetTableMaxColumnWidthsFromControls(New TableLayoutPanel() _
                                                                                 {Me.uiAutoModeMasterTable, _
                                                                                  Me.uiManualModeMasterTable, _
                                                                                  Me.uiVarModeMasterTable, _
                                                                                  Me.uiPFModeMasterTable})

        For i As Integer = 0 To columnWidths.Count - 1
            columnWidths(i) = columnWidths(i) + space
        Next
        'set setpoint master table
        TableLayoutPanelUtils.SetTableColumnWidths(columnWidths, New TableLayoutPanel() _
                                                   {Me.uiAutoModeMasterTable, _
                                                    Me.uiManualModeMasterTable, _
                                                    Me.uiVarModeMasterTable, _
                                                    Me.uiPFModeMasterTable})

        'gather alarm tables
        columnWidths = TableLayoutPanelUtils.GetTableMaxColumnWidthsFromControls(New TableLayoutPanel() _
                                                                                 {Me.uiPSSAlarmTable, _
                                                                                  Me.uiVoltMatchAlarmTable, _
                                                                                  Me.uiAutoSyncAlarmTable})
        ' The alarm group has three tables and is sized on its own, apart from the setpoint and
        ' master groups.
        For i As Integer = 0 To columnWidths.Count - 1
            columnWidths(i) = columnWidths(i) + space

        Next
        'set alarm tables
        TableLayoutPanelUtils.SetTableColumnWidths(columnWidths, New TableLayoutPanel() _
                                                   {Me.uiPSSAlarmTable, _
                                                    Me.uiVoltMatchAlarmTable, _
                                                    Me.uiAutoSyncAlarmTable})
        ' This pairs with SuspendLayout above. Returning early between the two would leave layout
        ' suspended.
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Runs on Shown, when the controls have been created and can be measured. It passes 12, which
    ''' matches the default padding.
    ''' </summary>
    Private Sub ControlPanelView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.SyncTableColumns(12)
    End Sub
#End Region

#Region " Reference Indicator "
    ''' <summary>
    ''' Sets LEDstate 1 when the reference is at the point and 0 when it is not. The other reference
    ''' indicators below use the same 1/0 mapping.
    ''' </summary>
    Friend Sub AvrReferenceIsAtPP1(ByVal yesNo As Boolean)
        If yesNo Then
            Me.uiAVR_PP1_LED.LEDstate = 1
        Else
            Me.uiAVR_PP1_LED.LEDstate = 0
        End If
    End Sub
    Friend Sub AvrReferenceIsAtPP2(ByVal yesNo As Boolean)
        Me.uiAVR_PP2_LED.LEDState = If(yesNo, 1, 0)
    End Sub
    ''' <summary>
    ''' The raise button follows the limit flag only while a controller exists and reports
    ''' IsEditable; otherwise it is forced off whatever yesNo says. When yesNo is True, the button
    ''' is disabled and RaiseAutoSetPt(False) is sent, the same call a MouseUp makes, so the
    ''' controller is not left in the pressed state from a hold that started before the limit.
    ''' </summary>
    Friend Sub AvrSetpointIsAtMaxLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiAvrRaise.Enabled = Not yesNo
            If Not Me.uiAvrRaise.Enabled Then
                Me._controller.RaiseAutoSetPt(False)
            End If
        Else
            Me.uiAvrRaise.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the max-limit method, for the lower button and LowerAutoSetPt.
    ''' </summary>
    Friend Sub AvrSetpointIsAtMinLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiAvrLower.Enabled = Not yesNo
            If Not Me.uiAvrLower.Enabled Then
                Me._controller.LowerAutoSetPt(False)
            End If
        Else
            Me.uiAvrLower.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' A press sends True and the matching release sends False. The limit methods also send False,
    ''' so the controller may get False twice for one press.
    ''' </summary>
    Private Sub uiAvrLower_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiAvrLower.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.LowerAutoSetPt(True)
        End If
    End Sub
    Private Sub uiAvrLower_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiAvrLower.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.LowerAutoSetPt(False)
        End If
    End Sub
    Private Sub uiAvrRaise_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiAvrRaise.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.RaiseAutoSetPt(True)
        End If
    End Sub
    Private Sub uiAvrRaise_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiAvrRaise.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.RaiseAutoSetPt(False)
        End If
    End Sub
    Friend Sub ManReferenceIsAtPP1(ByVal yesNo As Boolean)
        If yesNo Then
            Me.uiManPP1_LED.LEDstate = 1
        Else
            Me.uiManPP1_LED.LEDstate = 0
        End If
    End Sub
    Friend Sub ManReferenceIsAtPP2(ByVal yesNo As Boolean)
        If yesNo Then
            Me.uiManPP2_LED.LEDstate = 1
        Else
            Me.uiManPP2_LED.LEDstate = 0
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the AVR limit methods, for the manual-mode raise button and
    ''' RaiseManualSetPt.
    ''' </summary>
    Friend Sub ManSetpointIsAtMaxLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiManAdjRaise.Enabled = Not yesNo
            If Not Me.uiManAdjRaise.Enabled Then
                Me._controller.RaiseManualSetPt(False)
            End If
        Else
            Me.uiManAdjRaise.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the method above for the manual lower button and LowerManualSetPt.
    ''' </summary>
    Friend Sub ManSetpointIsAtMinLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiManAdjLower.Enabled = Not yesNo
            If Not Me.uiManAdjLower.Enabled Then
                Me._controller.LowerManualSetPt(False)
            End If
        Else
            Me.uiManAdjLower.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Manual-mode press and release follow the same True/False pairing as the AVR buttons.
    ''' </summary>
    Private Sub uiManAdjLower_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiManAdjLower.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.LowerManualSetPt(True)
        End If
    End Sub
    Private Sub uiManAdjLower_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiManAdjLower.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.LowerManualSetPt(False)
        End If
    End Sub
    Private Sub uiManAdjRaise_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiManAdjRaise.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.RaiseManualSetPt(True)
        End If
    End Sub
    Private Sub uiManAdjRaise_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiManAdjRaise.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.RaiseManualSetPt(False)
        End If
    End Sub
    ''' <summary>
    ''' This mode has only one reference LED, so a single flag sets it.
    ''' </summary>
    Friend Sub VarReferenceIsAtPP(ByVal yesNo As Boolean)
        If yesNo Then
            Me.uiVarPP1_LED.LEDstate = 1
        Else
            Me.uiVarPP1_LED.LEDstate = 0
        End If
    End Sub
    ''' <summary>
    ''' Same editable and limit rule, for the var raise button. Reaching the limit sends
    ''' RaiseVARSetPt(False).
    ''' </summary>
    Friend Sub VarSetpointIsAtMaxLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiVarRaise.Enabled = Not yesNo
            If Not Me.uiVarRaise.Enabled Then
                Me._controller.RaiseVARSetPt(False)
            End If
        Else
            Me.uiVarRaise.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the method above for the var lower button and LowerVARSetPt.
    ''' </summary>
    Friend Sub VarSetpointIsAtMinLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiVarLower.Enabled = Not yesNo
            If Not Me.uiVarLower.Enabled Then
                Me._controller.LowerVARSetPt(False)
            End If
        Else
            Me.uiVarLower.Enabled = False
        End If
    End Sub
    Private Sub uiVarLower_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiVarLower.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.LowerVARSetPt(True)
        End If
    End Sub
    Private Sub uiVarLower_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiVarLower.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.LowerVARSetPt(False)
        End If
    End Sub
    Private Sub uiVarRaise_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiVarRaise.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.RaiseVARSetPt(True)
        End If
    End Sub
    Private Sub uiVarRaise_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiVarRaise.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.RaiseVARSetPt(False)
        End If
    End Sub
    ''' <summary>
    ''' Like the var indicator, the power-factor mode has a single reference LED.
    ''' </summary>
    Friend Sub PfReferenceIsAtPP(ByVal yesNo As Boolean)
        If yesNo Then
            Me.uiPfPP1_LED.LEDstate = 1
        Else
            Me.uiPfPP1_LED.LEDstate = 0
        End If
    End Sub
    ''' <summary>
    ''' Same editable and limit rule, for the power-factor raise button and RaisePFSetPt.
    ''' </summary>
    Friend Sub PfSetpointIsAtMaxLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiPfRaise.Enabled = Not yesNo
            If Not Me.uiPfRaise.Enabled Then
                Me._controller.RaisePFSetPt(False)
            End If
        Else
            Me.uiPfRaise.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the method above for the power-factor lower button and LowerPFSetPt.
    ''' </summary>
    Friend Sub PfSetpointIsAtMinLimit(ByVal yesNo As Boolean)
        If Me._controller IsNot Nothing AndAlso Me._controller.IsEditable Then
            Me.uiPfLower.Enabled = Not yesNo
            If Not Me.uiPfLower.Enabled Then
                Me._controller.LowerPFSetPt(False)
            End If
        Else
            Me.uiPfLower.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Power-factor press and release use the same True/False pairing as the other modes.
    ''' </summary>
    Private Sub uiPfLower_MouseDown(sender As Object, e As MouseEventArgs) Handles uiPfLower.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.LowerPFSetPt(True)
        End If
    End Sub
    Private Sub uiPfLower_MouseUp(sender As Object, e As MouseEventArgs) Handles uiPfLower.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.LowerPFSetPt(False)
        End If
    End Sub
    Private Sub uiPfRaise_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiPfRaise.MouseDown
        If Me._controller IsNot Nothing Then
            Me._controller.RaisePFSetPt(True)
        End If
    End Sub
    Private Sub uiPfRaise_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiPfRaise.MouseUp
        If Me._controller IsNot Nothing Then
            Me._controller.RaisePFSetPt(False)
        End If
    End Sub

#End Region

#Region " Clear Alarms/Trips "
    ''' <summary>
    ''' Both clear buttons always share one enabled state, since no method sets them apart.
    ''' </summary>
    Friend Sub SetClearAlarmTripEnabled(enable As Boolean)
        Me.uiClearAlarms.Enabled = enable
        Me.uiClearTrips.Enabled = enable
    End Sub

#End Region

#Region " Auto/Manual Mode "

    ''' <summary>
    ''' The auto and manual mode selectors are enabled or disabled together, using only the standard
    ''' Enabled flag.
    ''' </summary>
    Friend Sub SetAutoManualEnabled(enable As Boolean)
        Me.uiAutoMode.Enabled = enable
        Me.uiManualMode.Enabled = enable
    End Sub

#End Region

End Class
