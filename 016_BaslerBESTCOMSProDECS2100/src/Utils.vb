' Provides shared WinForms helpers for filling and selecting combo boxes, lining up controls
' horizontally, building context menus, clamping integers and converting angles. Other helpers
' look up enum attributes by value, copy text between controls with matching Tags, and store a
' button's enabled state in its Tag.
Imports System.Drawing
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities

Friend Module Utils

    ''' <summary>
    ''' Replaces the whole item collection with the list's strings, in list order.
    ''' </summary>
    Friend Sub SetComboboxItems(ByVal lst As List(Of String), ByVal items As ComboBox.ObjectCollection)
        items.Clear()
        For Each item In lst
            items.Add(item)
        Next

    End Sub

    ''' <summary>
    ''' When no item matches exactly, the current selection is left unchanged.
    ''' </summary>
    Friend Sub ComboboxFindStringExact(ByVal val As String, ByVal cb As Windows.Forms.ComboBox)
        Dim index As Integer = cb.FindStringExact(val)
        If index >= 0 Then
            cb.SelectedIndex = index
        End If
    End Sub

    ''' <summary>
    ''' Positions only; widths are never changed. The first control keeps its Left, and each later
    ''' one starts after the previous one plus padding; for example, Left 10, Width 50 and padding 4
    ''' put the next control at Left 64.
    ''' </summary>
    Friend Sub AutoSizeControls(ByVal ctrls As Control(), Optional ByVal padding As Integer = 0)
        Dim ix As Integer = 0
        Dim lastCtrl As Control = Nothing
        For Each ctrl In ctrls
            If Not ix = 0 Then
                ctrl.Left = lastCtrl.Left + lastCtrl.Width + padding
            End If
            lastCtrl = ctrl
            ix += 1
        Next
    End Sub

    ''' <summary>
    ''' Max is tested first, so if min &gt; max the result is max for any val above max and min
    ''' otherwise.
    ''' </summary>
    Friend Function LimitToRange(ByVal val As Integer, ByVal min As Integer, ByVal max As Integer) As Integer
        If val > max Then
            Return max
        End If
        If val < min Then
            Return min
        End If
        Return val
    End Function

    Friend Sub AddContextMenuSeparator(ByVal menuStrip As ContextMenuStrip)
        menuStrip.Items.Add(New ToolStripSeparator)
    End Sub

    ''' <summary>
    ''' A tagid of -1 leaves Tag unset; the handler is attached before the item is added to the
    ''' strip.
    ''' </summary>
    Friend Function AddContextMenu(ByVal menuStrip As ContextMenuStrip, ByVal title As String, ByRef evnt As System.EventHandler, ByVal name As String, Optional ByVal tagid As Integer = -1) As ToolStripMenuItem

        Dim mnuStripItem As New ToolStripMenuItem
        mnuStripItem.Name = name
        mnuStripItem.Text = title
        If tagid <> -1 Then
            mnuStripItem.Tag = tagid
        End If
        AddHandler mnuStripItem.Click, evnt
        menuStrip.Items.Add(mnuStripItem)
        Return mnuStripItem
    End Function

    ''' <summary>
    ''' Computes in Double and narrows the result to Single.
    ''' </summary>
    Friend Function RadianToDegree(ByVal radians As Single) As Single
        Return CSng(radians * 180.0 / Math.PI)
    End Function

    Friend Function DegreeToRadian(ByVal degree As Single) As Single
        Return CSng(Math.PI * degree / 180)
    End Function

    ''' <summary>
    ''' Returns the first attribute of any type found on the first public static field whose value
    ''' equals keyId. A field without attributes never matches, because the value is compared only
    ''' inside the attribute loop. The result is Nothing when there is no match, or after a logged
    ''' exception.
    ''' </summary>
    Friend Function GetEnumAttribute(ByVal keyId As Integer, ByVal objEnumType As Type, ByVal attrType As Type) As Attribute
        Try
            For Each f As Reflection.FieldInfo In objEnumType.GetFields(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.GetField)
                For Each attr As Attribute In f.GetCustomAttributes(True)
                    Dim id As Integer = CType(f.GetValue(Nothing), Integer)
                    If keyId = id Then
                        Return attr
                    End If
                Next attr
            Next f
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Only direct children are compared, matched by Tag text, and source controls with no Tag are
    ''' skipped. A type of 0 copies text from source to dest, and any other value copies it from
    ''' dest to source.
    ''' </summary>
    Friend Sub ExchangeControlData(ByVal source As Windows.Forms.Control, ByVal dest As Form, ByVal type As Integer)
        Dim ctrl As Windows.Forms.Control
        For Each ctrl In source.Controls

            Dim ctrlDes As Windows.Forms.Control
            For Each ctrlDes In dest.Controls
                If ctrl.Tag IsNot Nothing AndAlso CStr(ctrl.Tag) = CStr(ctrlDes.Tag) Then
                    If type = 0 Then
                        ctrlDes.Text = ctrl.Text
                    Else
                        ctrl.Text = ctrlDes.Text
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' The state lives in Tag, which IsPicButtonEnabled reads back, and the grey ButtonShadow text
    ''' marks the button as disabled; Refresh repaints it at once.
    ''' </summary>
    Friend Sub EnablePicButton(ByVal btn As System.Windows.Forms.Button, ByVal enable As Boolean)
        If enable Then
            btn.ForeColor = SystemColors.ControlText
            btn.Tag = enable
        Else
            btn.ForeColor = SystemColors.ButtonShadow
            btn.Tag = enable
        End If

        btn.Refresh()

    End Sub

    ''' <summary>
    ''' A button whose Tag was never set counts as enabled.
    ''' </summary>
    Friend Function IsPicButtonEnabled(ByVal btn As System.Windows.Forms.Button) As Boolean
        If Not btn.Tag Is Nothing Then
            Return btn.Tag
        Else
            Return True
        End If
    End Function

End Module
