Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

''' <summary>
''' Lists one port's links, one row per link, with the ILink kept in each row's Tag so the sorted
''' rows still map back to their links.
''' </summary>
Public Class ShowHideLinkDialog

    Private _app As IApplication
    Private _configuration As ConfigType
    Private _port As IBlockIO

#Region "Show Dialog Method"

    ''' <summary>
    ''' The fields must be set before LoadPorts, which reads _port; port must not be Nothing.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, 
        ByVal app As IApplication,
        ByVal port As IBlockIO,
        ByVal configuration As ConfigType) As System.Windows.Forms.DialogResult

        _app = app
        _configuration = configuration
        _port = port
        Text = _port.Name

        LoadPorts()

        Return MyBase.ShowDialog(owner)
    End Function

    Private Sub LoadPorts()
        'Suspend the listview layout
        uiLinkList.SuspendLayout()

        'Clear the listview
        uiLinkList.Items.Clear()

        'Loop thru the link list and add each
        For Each link As ILink In _port.Links
            'Create the listview item
            Dim newItem As New ListViewItem With {
                .Text = link.EndPoint.Block.BlockName
            }

            'Add the sub item for the label
            Dim labelSubItem As New ListViewItem.ListViewSubItem With {
                .Text = link.EndPoint.IOPoint.Name
            }
            newItem.SubItems.Add(labelSubItem)

            'Add the sub item for the Visible Field
            Dim visibleSubItem As New ListViewItem.ListViewSubItem With {
                .Text = link.EndPoint.Block.IsVisible().ToString
            }
            newItem.SubItems.Add(visibleSubItem)

            ' This column is the link's own visibility, separate from the target block's
            ' visibility in the column before it.
            Dim activeSubItem As New ListViewItem.ListViewSubItem With {
                .Text = link.Visible.ToString
            }
            newItem.SubItems.Add(activeSubItem)

            'Add the tag for the structure
            newItem.Tag = link

            'Add the listview item
            uiLinkList.Items.Add(newItem)
        Next

        'Resume the listview layout
        uiLinkList.ResumeLayout()

        'Disable the show/hide buttons
        uiShow.Enabled = False
        ' The rebuilt list has no selection, so neither action applies until the user selects
        ' again.
        uiHide.Enabled = False
    End Sub
#End Region

#Region "Button Events"

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' OK_Button's DialogResult is Cancel, so ShowDialog returns Cancel whether closed here, by
        ' Enter or by Escape.
        Me.Close()
    End Sub

    Private Sub uiLinkList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiLinkList.SelectedIndexChanged
        Dim hidden As Boolean = False
        Dim visible As Boolean = False

        uiShow.Enabled = False
        uiHide.Enabled = False

        If uiLinkList.SelectedItems.Count > 0 Then
            'If there is only one item then simply get the current field visible status
            If uiLinkList.SelectedItems.Count = 1 Then
                ' With one item exactly one flag is set, so only the opposite action is offered.
                Dim selectedLink As ILink = TryCast(uiLinkList.SelectedItems(0).Tag, ILink)

                hidden = Not selectedLink.Visible
                visible = selectedLink.Visible
            Else
                'loop thru each selected item and find active or inactive
                For Each item As ListViewItem In uiLinkList.SelectedItems
                    ' Both flags can end up true when the selection mixes shown and hidden links,
                    ' which enables both buttons.
                    If item.Selected = True Then
                        If CType(item.Tag, ILink).Visible = True Then
                            visible = True
                        Else
                            hidden = True
                        End If
                    End If
                Next
            End If
        End If

        'Set the enable status of the Show/Hide buttons based on results
        uiHide.Enabled = visible
        uiShow.Enabled = hidden

    End Sub

    Private Sub uiShow_Click(sender As Object, e As EventArgs) Handles uiShow.Click
        If uiLinkList.SelectedItems.Count > 0 Then
            For Each item As ListViewItem In uiLinkList.SelectedItems
                If item.Selected = True Then
                    'Make sure it is hidden
                    Dim link As ILink = TryCast(item.Tag, ILink)
                    ' Links already shown are skipped; the list is then rebuilt so the columns
                    ' reflect the new state.
                    If Not link.Visible Then
                        _port.ShowLink(_configuration, link)
                    End If
                End If
            Next

            'Reload the ports
            LoadPorts()
        End If
    End Sub

    Private Sub uiHide_Click(sender As Object, e As EventArgs) Handles uiHide.Click
        If uiLinkList.SelectedItems.Count > 0 Then
            For Each item As ListViewItem In uiLinkList.SelectedItems
                If item.Selected = True Then
                    'Make sure it is visible
                    Dim link As ILink = TryCast(item.Tag, ILink)
                    If link.Visible Then
                        _port.HideLink(_configuration, link)
                    End If
                End If
            Next

            'Reload the ports
            LoadPorts()
        End If
    End Sub

    ''' <summary>
    ''' Each selection change raises SelectedIndexChanged, which updates the Show/Hide buttons.
    ''' </summary>
    Private Sub uiSelectAll_Click(sender As Object, e As EventArgs) Handles uiSelectAll.Click
        For Each item As ListViewItem In uiLinkList.Items
            item.Selected = True
        Next

        'Set the focus to the listview so that the listview highlights the selection
        uiLinkList.Focus()
    End Sub

#End Region
End Class
