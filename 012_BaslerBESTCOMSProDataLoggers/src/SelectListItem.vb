''' <summary>
''' Modal pick-one dialog for a combo box. The caller fills it with SetList, then opens it with the
''' ShowDialog overload that also sets the caption label, and reads the choice with GetSelItem once
''' it closes. SetList appends to any items already present and preselects the exact
''' (case-insensitive) match, if there is one. OK stores the combo text only when an item is
''' selected, and otherwise returns Cancel. Cancel clears the stored value, so GetSelItem then
''' returns an empty string.
''' </summary>
Public Class SelectListItem

    Private _selItem As String = String.Empty

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal caption As String) As DialogResult
        uilblCaption.Text = caption
        Return MyBase.ShowDialog(owner)
    End Function

    Public Function GetSelItem() As String
        Return _selItem
    End Function

    Public Sub SetList(ByVal lst As List(Of String), ByVal selItem As String)
        For Each sItem As String In lst
            uicboList.Items.Add(sItem)
        Next
        Dim idx As Integer
        idx = uicboList.FindStringExact(selItem)
        If idx > -1 Then
            uicboList.SelectedIndex = idx
        End If
    End Sub

    Private Sub uibtnOK_Click(sender As System.Object, e As System.EventArgs) Handles uibtnOK.Click
        If uicboList.SelectedIndex = -1 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            _selItem = uicboList.Text
        End If
        Me.Close()
    End Sub

    Private Sub uibtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles uibtnCancel.Click
        _selItem = String.Empty
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
