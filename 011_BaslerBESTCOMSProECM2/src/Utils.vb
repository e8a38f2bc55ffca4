' Shared WinForms helpers for filling and selecting combo boxes, laying controls out left to
' right, clamping values, converting angles, building context menus, reading enum attributes by
' reflection and copying text between tag-matched controls. Picture buttons keep their enabled
' state in their Tag, which EnablePicButton writes and IsPicButtonEnabled reads, so those buttons
' cannot use Tag for anything else.
Imports Basler.BESTCOMSPro.Utilities

Module Utils

    Friend Sub SetComboboxItems(ByVal lst As List(Of String), ByVal items As ComboBox.ObjectCollection)

        ' Existing items are removed first, so the list replaces the combo box contents rather
        ' than adding to them.
        items.Clear()
        For Each s As String In lst
            items.Add(s)
        Next

    End Sub

    Friend Sub ComboboxFindStringExact(ByVal val As String, ByVal cb As ComboBox)

        Dim ix As Integer = cb.FindStringExact(val)
        ' A value with no exact match leaves the current selection unchanged.
        If ix >= 0 Then
            cb.SelectedIndex = ix
        End If

    End Sub

    Friend Sub AutoSizeControls(ByVal ctrls() As Control, Optional ByVal padding As Integer = 0)

        Dim ii As Integer = 0
        Dim last As Control = Nothing
        For Each ctrl As Control In ctrls
            ' ii is nonzero for every control after the first, so the first control stays where it
            ' is and each later one is placed just right of the one before it; for example, a
            ' previous Left of 10, Width of 50 and padding of 5 gives Left 65.
            If ii Then
                ctrl.Left = last.Left + last.Width + padding
            End If
            last = ctrl
            ii += 1
        Next

    End Sub

    Friend Function LimitToRange(ByVal val As Integer, ByVal min As Integer, ByVal max As Integer) As Integer

        Dim result As Integer
        ' max is tested first, so 12 in the range 0..10 gives 10 and -3 gives 0.
        If val > max Then
            result = max
        ElseIf val < min Then
            result = min
        Else
            result = val
        End If

        Return result

    End Function

    Friend Sub AddContextMenuSeparator(ByVal menuStrip As ContextMenuStrip)

        menuStrip.Items.Add(New ToolStripSeparator)

    End Sub

    Friend Function AddContextMenu(ByVal menuStrip As ContextMenuStrip, ByVal title As String, ByRef evnt As EventHandler, ByVal name As String, Optional ByVal tagid As Integer = -1) As ToolStripMenuItem

        Dim ts As New ToolStripMenuItem
        ts.Name = name
        ts.Text = title
        ' -1 means no tag, so Tag stays Nothing and -1 itself can never be stored.
        If tagid <> -1 Then ts.Tag = tagid
        AddHandler ts.Click, evnt
        menuStrip.Items.Add(ts)

        Return ts

    End Function

    Friend Function RadianToDegree(ByVal radians As Single) As Single
        ' Computed in Double through Math.PI and narrowed to Single; pi radians gives 180.
        Return radians * 180 / Math.PI
    End Function

    Friend Function DegreeToRadian(ByVal degree As Single) As Single
        Return (Math.PI * degree) / 180
    End Function

    ''' <summary>
    ''' Returns the first custom attribute of attrType found on the enum field whose value equals keyId. Returns
    ''' Nothing when no field matches or when an exception has been logged.
    ''' </summary>
    Friend Function GetEnumAttribute(ByVal keyId As Integer, ByVal objEnumType As Type, ByVal attrType As Type) As Attribute

        Try
            ' Look for our attribute in the field objects
            ' custom attributes.
            For Each fld As Reflection.FieldInfo In objEnumType.GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.GetField Or Reflection.BindingFlags.Public)
                For Each attr As Attribute In fld.GetCustomAttributes(attrType, True)
                    ' Only fields carrying attrType reach this comparison, and the static field's
                    ' value is read without an instance and converted to Integer.
                    Dim id As Integer = fld.GetValue(Nothing)
                    If keyId = id Then
                        Return attr
                    End If
                Next
            Next
        Catch ex As Exception
            ' Report error in the event log.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return Nothing

    End Function

    Friend Sub ExchangeControlData(ByVal source As Control, ByVal dest As Form, ByVal type As Integer)

        For Each cntrl As Control In source.Controls

            For Each ctrl As Control In dest.Controls

                ' Only the direct children of source and dest are compared, matched by Tag text;
                ' type 0 copies source text into dest, and any other value copies it the other
                ' way.
                If cntrl.Tag IsNot Nothing AndAlso CStr(cntrl.Tag) = CStr(ctrl.Tag) Then
                    If type = 0 Then
                        ctrl.Text = cntrl.Text
                    Else
                        cntrl.Text = ctrl.Text
                    End If
                End If

            Next

        Next

    End Sub

    Friend Sub EnablePicButton(ByVal btn As Button, ByVal enable As Boolean)

        If enable Then
            btn.ForeColor = SystemColors.ControlText
            btn.Tag = enable
        Else
            btn.ForeColor = SystemColors.ButtonShadow
            btn.Tag = enable
        End If
        btn.Refresh()

    End Sub

    Friend Function IsPicButtonEnabled(ByVal btn As Button) As Boolean

        ' A button never passed to EnablePicButton has no Tag and counts as enabled.
        If btn.Tag IsNot Nothing Then
            Return btn.Tag
        Else
            Return True
        End If

    End Function

End Module
