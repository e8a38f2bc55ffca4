' Shows a list of alarm names as labels in a layout panel, replacing the previous set each time.
' AddAlarms clears the panel through ClearAlarms, then builds one label per name with CreateAlarm,
' which styles it from a template label. Each of these three methods re-runs itself on the UI
' thread when called from another thread.
Imports Basler.BESTCOMSPro.Utilities

Public Class RTMAlarmUC

    Public Delegate Sub AddAlarmsDelegate(names As List(Of String))
    Public Delegate Function CreateAlarmDelegate(name As String, idx As Integer) As Label

    Public Sub AddAlarms(names As List(Of String))
        Try
            If Me.InvokeRequired Then
                Dim callInfo As New AddAlarmsDelegate(AddressOf AddAlarms)
                ' Re-enters this method on the control's UI thread and blocks until it finishes.
                Me.Invoke(callInfo, names)
            Else
                ClearAlarms()
                ' This running index gives each label a distinct name, e.g. the third name becomes
                ' "alarm_2".
                Dim cnt As Integer = 0
                ' Suspending layout lets the panel arrange once at ResumeLayout instead of after
                ' every added label.
                uiLayout.SuspendLayout()
                For Each nm In names
                    Dim lbl = CreateAlarm(nm, cnt)
                    uiLayout.Controls.Add(lbl)
                    cnt += 1
                Next
                uiLayout.ResumeLayout()
            End If
        Catch ex As System.Exception
            ' Failures are logged and not rethrown to the caller.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Public Sub ClearAlarms()
        Try
            If Me.InvokeRequired Then
                Dim callInfo As New MethodInvoker(AddressOf ClearAlarms)
                Me.Invoke(callInfo)
            Else
                uiLayout.SuspendLayout()
                ' Walks backwards so removing index i does not shift controls still to visit;
                ' stopping at 1 keeps the control at index 0.
                For i As Integer = uiLayout.Controls.Count - 1 To 1 Step -1
                    Dim ctl As Control = uiLayout.Controls(i)
                    uiLayout.Controls.RemoveAt(i)
                    ' A removed control is no longer disposed with the panel, so it is disposed
                    ' here.
                    ctl.Dispose()
                Next
                uiLayout.ResumeLayout()
            End If
        Catch ex As System.Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Public Function PadName(ByVal nm As String) As String
        ' Prefixes six spaces to the name.
        Return String.Format("      {0}", nm)
    End Function

    Public Function CreateAlarm(name As String, idx As Integer) As Label
        If Me.InvokeRequired Then
            Dim callInfo As New CreateAlarmDelegate(AddressOf CreateAlarm)
            Return DirectCast(Me.Invoke(callInfo, name, idx), Label)
        End If
        Dim lbl As New Label
        ' Image, colours, font, alignment and AutoSize are copied from this template so every
        ' alarm label matches it.
        Dim tmpLbl As Label = Me.uiLabelTemplate
        lbl.Name = "alarm_" & idx.ToString
        lbl.Text = PadName(name)
        lbl.Image = tmpLbl.Image
        lbl.BackColor = tmpLbl.BackColor
        lbl.ForeColor = tmpLbl.ForeColor
        lbl.Font = tmpLbl.Font
        lbl.TextAlign = tmpLbl.TextAlign
        lbl.ImageAlign = tmpLbl.ImageAlign
        lbl.Text = PadName(name)
        lbl.AutoSize = tmpLbl.AutoSize
        lbl.Visible = True
        tmpLbl = Nothing
        Return lbl
    End Function
End Class
