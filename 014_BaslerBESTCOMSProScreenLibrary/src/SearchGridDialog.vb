''' <summary>
''' Runs a modeless find dialog over an application configuration grid. Show stores the caller's
''' find and finish callbacks, loads earlier search terms from the application's property bag, and
''' opens the dialog owned by the view. Each Find Next click records the term in that shared history
''' list. It then passes the text, case matching, column scope and search order to the find
''' callback. Closing the dialog invokes the optional finish callback.
''' </summary>
Public Class SearchGridDialog

#Region "Members"
#Region "Constants"
    ''' <summary>
    ''' Key of the property-bag entry that holds the search history list, shared across dialog
    ''' instances through the application.
    ''' </summary>
    Private Const PropBagId As String = "AppConfigSearchGridTerms"
#End Region


    Private _controller As AppConfigController
    Private _view As AppConfigView
    Private _findNextDelegate As FindNextDelegate
    Private _finishSearchDelegate As FinishSearchDelegate

    Public Enum SearchOrderModes
        ByRows
        ByColumns
    End Enum
#End Region

#Region "UI related"
    Public Delegate Sub FindNextDelegate(ByVal searchText As String, ByVal matchCase As Boolean, ByVal selectedColumnOnly As Boolean, ByVal searchOrder As SearchOrderModes)
    Public Delegate Sub FinishSearchDelegate()

    Public Overloads Sub Show(ByVal controller As AppConfigController, ByVal view As AppConfigView, ByVal findDelegate As FindNextDelegate, Optional ByVal searchCompleteDelegate As FinishSearchDelegate = Nothing)
        _findNextDelegate = findDelegate
        _finishSearchDelegate = searchCompleteDelegate

        Initialize(controller, view)

        MyBase.Show(view)
    End Sub

    Private Sub Initialize(ByVal controller As AppConfigController, ByVal view As AppConfigView)
        _controller = controller
        _view = view

        If _controller.App.PropertyBag.Keys.Contains(PropBagId) Then
            For Each s As String In DirectCast(controller.App.PropertyBag.Item(PropBagId), IEnumerable(Of String))
                ' Inserting each term at index 0 reverses the stored order, so the most recently
                ' added term appears first in the drop-down.
                cboSearchTerms.Items.Insert(0, s)
            Next
        Else
            ' First use creates an empty List(Of String), which the Find Next handler later casts
            ' to IList(Of String) to append terms.
            _controller.App.PropertyBag.Add(PropBagId, New List(Of String))
        End If

        ' Find Next stays disabled until the text-changed handler sees a non-empty term.
        btnFindNext.Enabled = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If _finishSearchDelegate IsNot Nothing Then
            _finishSearchDelegate.Invoke()
        End If
        Me.Close()
    End Sub

    Private Sub cboSearchTerms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSearchTerms.TextChanged
        If cboSearchTerms.Text.Length > 0 Then
            btnFindNext.Enabled = True
        Else
            btnFindNext.Enabled = False
        End If
    End Sub

    Private Sub btnFindNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        'Add to history
        If (Not DirectCast(_controller.App.PropertyBag.Item(PropBagId), IEnumerable(Of String)).Contains(cboSearchTerms.Text)) Then
            DirectCast(_controller.App.PropertyBag.Item(PropBagId), IList(Of String)).Add(cboSearchTerms.Text)
        End If

        Dim searchOrder As SearchOrderModes = SearchOrderModes.ByRows
        ' Top-to-bottom maps to ByColumns; any other choice keeps ByRows.
        If rdoTopToBottom.Checked Then
            searchOrder = SearchOrderModes.ByColumns
        End If
        _findNextDelegate.Invoke(cboSearchTerms.Text, chkMatchCase.Checked, rdoCurrentColumn.Checked, searchOrder)
    End Sub

    Private Sub rdoEntireGrid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoEntireGrid.CheckedChanged
        ' The search order choice is enabled only while the entire grid is being searched.
        pnlSearchOrder.Enabled = rdoEntireGrid.Checked
    End Sub
#End Region

End Class
