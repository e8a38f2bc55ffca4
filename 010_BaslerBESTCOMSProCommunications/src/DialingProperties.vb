' A dialog for picking, creating, editing and deleting saved dialing locations. initialize must
' run before the dialog is shown: it loads the saved entries into _dialPropList and fills the
' uiLocation combo with their descriptions. Every other handler finds its entry by matching the
' combo's selected text against each entry's Description. Edits are written back and saved each
' time an editor control is validated, so OK only closes the dialog with an OK result.
Imports Basler.BESTCOMSPro.Utilities
Friend Class DialingProperties

    ''' <summary>
    ''' Entries in the order their descriptions were added to uiLocation. Descriptions serve as
    ''' lookup keys, and uiNew_Click refuses duplicates.
    ''' </summary>
    Private _dialPropList As List(Of DialingProperty)

    Public Sub initialize()
        Dim thisDP As DialingProperty = DialingProperty.GetCurrentDialProperty()
        _dialPropList = DialingProperty.GetDialingPropertiesList()

        For Each item In _dialPropList
            uiLocation.Items.Add(item.Description)
        Next

        ' The current entry is restored only if its description is also in the list. Otherwise the
        ' fields are blanked, and when any location exists the first one is selected instead.
        If (Not thisDP Is Nothing) AndAlso uiLocation.Items.Contains(thisDP.Description) Then
            ' Setting SelectedIndex raises SelectedIndexChanged, which fills the same fields from
            ' the matching entry and calls SelectMe on it.
            uiLocation.SelectedIndex = uiLocation.Items.IndexOf(thisDP.Description)
            uiAreaCode.Text = thisDP.AreaCode
            uiCountryCode.Text = thisDP.CountryCode
            uiHasCallWait.Checked = thisDP.HasCallWaiting
            uiCallWaitNum.Text = thisDP.CallWaitingNum
            uiLocalOutside.Text = thisDP.LocalOutsideLine
            uiLongOutside.Text = thisDP.LongOutsideLine
            uiDialAsLong.Checked = thisDP.DialAllAsLong
        Else
            uiAreaCode.Text = String.Empty
            uiCountryCode.Text = String.Empty
            uiHasCallWait.Checked = False
            uiCallWaitNum.Text = String.Empty
            uiLocalOutside.Text = String.Empty
            uiLongOutside.Text = String.Empty
            uiDialAsLong.Checked = False
            If (uiLocation.Items.Count > 0) Then
                ' The log entry is written only when saved locations exist but none matches the
                ' current one.
                EventUtils.AddEventToEventLog(ml_string(61, "missing dialing properties"))
                uiLocation.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub uiOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiLocation.SelectedIndexChanged
        ' Every entry whose description equals the selected text is copied into the fields and has
        ' SelectMe called. Unique names make that a single entry.
        For Each item In _dialPropList
            If uiLocation.SelectedItem.ToString() = item.Description Then
                uiAreaCode.Text = item.AreaCode
                uiCountryCode.Text = item.CountryCode
                uiHasCallWait.Checked = item.HasCallWaiting
                uiCallWaitNum.Text = item.CallWaitingNum
                uiLocalOutside.Text = item.LocalOutsideLine
                uiLongOutside.Text = item.LongOutsideLine
                uiDialAsLong.Checked = item.DialAllAsLong
                item.SelectMe()
            End If
        Next
    End Sub

    Private Sub uiNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiNew.Click

        Dim newName As String
        Dim badName As Boolean = False

        Using dlg As New NewNameDialog
            dlg.initialize(ml_string(62, "Location Name"), ml_string(30, "New Location"))
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                newName = dlg.NewName
                For Each item In _dialPropList
                    ' Or, not OrElse, is used, so the loop checks every entry. One match is enough
                    ' to reject the name.
                    badName = badName Or item.Description = newName
                Next
                If badName Then
                    CustomMessageBoxController.ShowMessage(Me, ml_string(63, "Location name already in use!"), "", ml_string(64, "Location Conflict"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
                Else 'create a new properties object, if it's good
                    Dim newDial As New DialingProperty
                    newDial.Description = newName
                    ' The new location starts from whatever the form shows now, which is the
                    ' selected location's values plus any unvalidated edits.
                    newDial.AreaCode = uiAreaCode.Text
                    newDial.CountryCode = uiCountryCode.Text
                    newDial.HasCallWaiting = uiHasCallWait.Checked
                    newDial.CallWaitingNum = uiCallWaitNum.Text
                    newDial.LocalOutsideLine = uiLocalOutside.Text
                    newDial.LongOutsideLine = uiLongOutside.Text
                    newDial.DialAllAsLong = uiDialAsLong.Checked
                    newDial.Save()
                    _dialPropList.Add(newDial)
                    ' Items.Add returns the new item's index. Selecting it raises
                    ' SelectedIndexChanged, which finds newDial by its name and calls SelectMe.
                    uiLocation.SelectedIndex = uiLocation.Items.Add(newDial.Description)
                End If
            End If
        End Using

    End Sub


    Private Sub uiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRemove.Click
        Dim thisDP As DialingProperty = Nothing
        If (Not uiLocation.SelectedItem Is Nothing) Then
            For Each item In _dialPropList
                ' If several entries matched, the last one would win.
                If uiLocation.SelectedItem.ToString() = item.Description Then
                    thisDP = item
                End If
            Next

            If (Not thisDP Is Nothing) Then
                ' The entry is deleted from storage first, then removed from both the combo and
                ' the list so the two stay aligned.
                thisDP.Delete()
                'now get rid of the dialing properties object in the view, and in the list
                uiLocation.Items.Remove(uiLocation.SelectedItem)
                _dialPropList.Remove(thisDP)
                'and blank out the fields
                uiAreaCode.Text = String.Empty
                uiCountryCode.Text = String.Empty
                uiHasCallWait.Checked = False
                uiCallWaitNum.Text = String.Empty
                uiLocalOutside.Text = String.Empty
                uiLongOutside.Text = String.Empty
                ' Once the fields are blank, the first remaining location, if any, is selected and
                ' shown again through SelectedIndexChanged.
                uiDialAsLong.Checked = False
                'finally, if the dialing properties list still has items in it, select one and show it
                If uiLocation.Items.Count > 0 Then uiLocation.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' All seven editors share this handler. Whichever one loses focus, all seven values are copied
    ''' to the selected entry and saved, so the stored entry mirrors the whole form.
    ''' </summary>
    Private Sub control_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles uiCallWaitNum.Validated, uiDialAsLong.Validated, uiLocalOutside.Validated, uiLongOutside.Validated, uiAreaCode.Validated, uiCountryCode.Validated, uiHasCallWait.Validated
        'locate the current properties object again,
        'to keep as little information in memory as possible
        Dim thisdp As DialingProperty = Nothing
        ' Nothing is saved when no location is selected.
        If (Not uiLocation.SelectedItem Is Nothing) Then
            For Each item In _dialPropList
                If uiLocation.SelectedItem.ToString() = item.Description Then
                    thisdp = item
                End If
            Next

            ' Nothing is saved when no entry matches the selected text.
            If (Not thisdp Is Nothing) Then
                thisdp.CountryCode = uiCountryCode.Text
                thisdp.AreaCode = uiAreaCode.Text
                thisdp.CallWaitingNum = uiCallWaitNum.Text
                thisdp.HasCallWaiting = uiHasCallWait.Checked
                thisdp.LocalOutsideLine = uiLocalOutside.Text
                thisdp.LongOutsideLine = uiLongOutside.Text
                thisdp.DialAllAsLong = uiDialAsLong.Checked
                thisdp.Save()
            End If
        End If
    End Sub

End Class
