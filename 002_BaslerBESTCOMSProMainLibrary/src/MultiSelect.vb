Imports System.ComponentModel

Public Class MultiSelect

#Region "Events"
    ''' <summary>
    ''' Raised only by the four button handlers, after the move. ClearAll, the Set and Add methods,
    ''' and MakeFirstSelected or MakeSecondSelected do not raise it.
    ''' </summary>
    Public Event DataChanged()
#End Region

#Region "Properties"
    ''' <summary>
    ''' DefaultValue only affects designer serialization and reset. The text shown comes from the
    ''' resources applied in InitializeComponent.
    ''' </summary>
    <Description("Sets the left caption")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(True)> _
    <DefaultValue("Available")> _
    Property Caption1() As String
        Get
            Caption1 = uiCaptionAvailable.Text
        End Get
        Set(ByVal value As String)
            uiCaptionAvailable.Text = value
        End Set
    End Property

    <Description("Sets the left caption")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(True)> _
    <DefaultValue("Selected")> _
    Property Caption2() As String
        Get
            Caption2 = uiCaptionSelected.Text
        End Get
        Set(ByVal value As String)
            uiCaptionSelected.Text = value
        End Set
    End Property
#End Region


    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        uiListAvailable.DisplayMember = "Name"
        ' Both lists display the Name property of each MultiSelectItem.
        uiListSelected.DisplayMember = "Name"
    End Sub

    'Function to return whether a particular control
    'should be handled in Graph and BESTlogic controls
    'This is to help the controls' "CancelTask" function
    Function IsActiveControl(ByVal ctrl As Control) As Boolean

        ' Matches by Name only, so any control whose Name equals one of these controls' names is
        ' treated as active.
        If ctrl.Name = uiListAvailable.Name Then
            IsActiveControl = True
        ElseIf ctrl.Name = uiListSelected.Name Then
            IsActiveControl = True
        ElseIf ctrl.Name = uiBtnToSelected.Name Then
            IsActiveControl = True
        ElseIf ctrl.Name = uiBtnToAvailable.Name Then
            IsActiveControl = True
        ElseIf ctrl.Name = uiMoveUp.Name Then
            IsActiveControl = True
        ElseIf ctrl.Name = uiMoveDown.Name Then
            IsActiveControl = True
        Else
            IsActiveControl = False
        End If

    End Function

    Sub ClearAll()
        uiListAvailable.Items.Clear()
        uiListSelected.Items.Clear()
    End Sub

    Sub AddAvailable(ByVal id As Integer, ByVal name As String)
        uiListAvailable.Items.Add(New MultiSelectItem(id, name))
    End Sub

    ''' <summary>
    ''' Appends without clearing or checking for duplicates.
    ''' </summary>
    Sub SetAvailable(ByVal vals As List(Of MultiSelectItem))
        For Each i As MultiSelectItem In vals
            uiListAvailable.Items.Add(i)
        Next
    End Sub

    Sub AddSelected(ByVal id As Integer, ByVal name As String)
        uiListSelected.Items.Add(New MultiSelectItem(id, name))
    End Sub


    ''' <summary>
    ''' Items are matched by Name, not Id. The first available item with each name is removed, and
    ''' the passed object is added to the selected list unless that name is already there.
    ''' </summary>
    Sub SetSelected(ByVal vals As List(Of MultiSelectItem))
        For Each i As MultiSelectItem In vals
            For Each j As MultiSelectItem In uiListAvailable.Items
                If j.Name = i.Name Then
                    ' Exit For is required because changing Items while enumerating it invalidates
                    ' the For Each.
                    uiListAvailable.Items.Remove(j)
                    Exit For
                End If
            Next
        Next
        For Each i As MultiSelectItem In vals
            Dim bExists As Boolean = False
            For Each j As MultiSelectItem In uiListSelected.Items
                If i.Name = j.Name Then
                    bExists = True
                    Exit For
                End If
            Next
            If Not bExists Then
                uiListSelected.Items.Add(i)
            End If

        Next


    End Sub

    'Functions
    Sub SetSelectedByID(ByVal ids As List(Of Integer))
        ' Ids that are not in the available list are skipped. Selected items are appended in the
        ' order of ids, as new objects carrying the same Id and Name.
        For Each id As Integer In ids
            For Each i As MultiSelectItem In uiListAvailable.Items
                If i.Id = id Then
                    uiListSelected.Items.Add(New MultiSelectItem(i.Id, i.Name))
                    ' Exit For is required because this removal invalidates the enumeration of
                    ' uiListAvailable.Items.
                    uiListAvailable.Items.Remove(i)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns a new list, but the items in it are the objects held by the list box.
    ''' </summary>
    Function GetAvailable() As List(Of MultiSelectItem)
        GetAvailable = New List(Of MultiSelectItem)
        For Each i As MultiSelectItem In uiListAvailable.Items
            GetAvailable.Add(i)
        Next
    End Function

    Function GetAvailableNames() As List(Of String)
        GetAvailableNames = New List(Of String)
        For Each i As MultiSelectItem In uiListAvailable.Items
            GetAvailableNames.Add(i.Name)
        Next
    End Function

    Function GetSelected() As List(Of MultiSelectItem)
        GetSelected = New List(Of MultiSelectItem)
        For Each i As MultiSelectItem In uiListSelected.Items
            GetSelected.Add(i)
        Next
    End Function


    Function GetSelectedNames() As List(Of String)
        GetSelectedNames = New List(Of String)
        For Each i As MultiSelectItem In uiListSelected.Items
            GetSelectedNames.Add(i.Name)
        Next
    End Function

    ''' <summary>
    ''' For example, {1, 2, 3} with "," gives "1,2,3". An empty array gives String.Empty.
    ''' </summary>
    Public Shared Function ConvertToDelimitedString(ByVal vals() As Integer, ByVal delim As String) As String
        ConvertToDelimitedString = String.Empty
        For ind As Integer = 0 To vals.Length - 1
            ConvertToDelimitedString &= vals(ind)
            If ind <> vals.Length - 1 Then
                'Only show delimator if not the last one.
                ConvertToDelimitedString &= delim
            End If
        Next
    End Function

    Function GetSelectedIds() As List(Of Integer)
        GetSelectedIds = New List(Of Integer)
        For Each i As MultiSelectItem In uiListSelected.Items
            GetSelectedIds.Add(i.Id)
        Next
    End Function

    ''' <summary>
    ''' An index of -1 (no selection) is ignored. The item is read before removal, appended to the
    ''' end of the selected list, and the available selection moves to its neighbour.
    ''' </summary>
    Sub MoveToSelected(ByVal AvIndex As Integer)
        If AvIndex >= 0 Then
            'Set value of item at that index in list and add
            'to the selected list, select next value available
            Dim itm As MultiSelectItem = uiListAvailable.Items.Item(AvIndex)
            uiListSelected.Items.Add(itm)
            uiListAvailable.Items.Remove(itm)
            Dim NextIdx As Integer = 0
            If GetNextIndex(AvIndex, NextIdx, uiListAvailable) Then
                uiListAvailable.SelectedIndex = NextIdx
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MoveToSelected. The item is appended to the end of the available list, so it does
    ''' not return to its former position.
    ''' </summary>
    Sub MoveToAvailable(ByVal SelIndex As Integer)
        If SelIndex >= 0 Then
            'Set value of item at that index in list and add
            'to the available list, select next value selected
            Dim itm As MultiSelectItem = uiListSelected.Items.Item(SelIndex)
            uiListAvailable.Items.Add(itm)
            uiListSelected.Items.Remove(itm)
            Dim NextIdx As Integer = 0
            If GetNextIndex(SelIndex, NextIdx, uiListSelected) Then
                uiListSelected.SelectedIndex = NextIdx
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps with the previous item. Setting SelectedIndex raises SelectedIndexChanged, which
    ''' refreshes the button states.
    ''' </summary>
    Sub MoveUp(ByVal SelIndex As Integer)
        If SelIndex <> 0 Then
            'Move one position up in the selected list
            Dim selectedItem As MultiSelectItem = uiListSelected.Items.Item(SelIndex)
            Dim previousItem As MultiSelectItem = uiListSelected.Items.Item(SelIndex - 1)
            uiListSelected.Items.Item(SelIndex - 1) = selectedItem
            uiListSelected.Items.Item(SelIndex) = previousItem
            uiListSelected.SelectedIndex = SelIndex - 1
        End If
    End Sub

    ''' <summary>
    ''' Swaps with the next item. The last item is left in place.
    ''' </summary>
    Sub MoveDown(ByVal SelIndex As Integer)
        If SelIndex <> uiListSelected.Items.Count - 1 Then
            'Move one position down in the selected list
            Dim selectedItem As MultiSelectItem = uiListSelected.Items.Item(SelIndex)
            Dim nextItem As MultiSelectItem = uiListSelected.Items.Item(SelIndex + 1)
            uiListSelected.Items.Item(SelIndex + 1) = selectedItem
            uiListSelected.Items.Item(SelIndex) = nextItem
            uiListSelected.SelectedIndex = SelIndex + 1
        End If
    End Sub

    'Returns the index of the Item with a matching Name
    Function FindAvailable(ByVal Name As String) As Integer
        ' Returns -1 when no item has this name. Otherwise returns the index of the first match.
        FindAvailable = -1
        Dim i As Integer = -1
        For Each itm As MultiSelectItem In uiListAvailable.Items
            i += 1
            If Name = itm.Name Then
                FindAvailable = i
                Exit For
            End If
        Next
    End Function

    'Returns the index of the Item with a matching Name
    Function FindSelected(ByVal Name As String) As Integer
        FindSelected = -1
        Dim i As Integer = -1
        For Each itm As MultiSelectItem In uiListSelected.Items
            i += 1
            If Name = itm.Name Then
                FindSelected = i
                Exit For
            End If
        Next
    End Function

    'Move the item with a specific Name to the First Selected position
    Function MakeFirstSelected(ByVal Name As String) As Boolean
        Dim IdxStart As Integer = FindSelected(Name)
        Dim IdxCurr As Integer = IdxStart
        'We want to move the item with the Name up the list, until it is in
        'position 0 of selected (First selected)
        While IdxCurr <> 0
            If IdxCurr > 0 Then
                MoveUp(IdxCurr)
            ElseIf IdxCurr < 0 Then
                'It is not currently in the selected list, so try to move it
                'from the available list
                Dim idxAvail As Integer = FindAvailable(Name)
                If idxAvail < 0 Then
                    'Not found
                    MakeFirstSelected = False
                    Exit Function
                Else
                    'Move from available to selected
                    MoveToSelected(idxAvail)
                End If
            End If
            IdxCurr = FindSelected(Name)
        End While
        MakeFirstSelected = True
    End Function

    'Move the item with a specific Name to the Second Selected position
    Function MakeSecondSelected(ByVal Name As String) As Boolean
        Dim IdxStart As Integer = FindSelected(Name)
        Dim IdxCurr As Integer = IdxStart
        'We want to move the item with the Name up the list, until it is in
        'position 1 of selected (Second selected)
        While IdxCurr <> 1
            If IdxCurr > 1 Then
                MoveUp(IdxCurr)
            ElseIf IdxCurr < 0 Then
                'It is not currently in the selected list, so try to move it
                'from the available list
                Dim idxAvail As Integer = FindAvailable(Name)
                If idxAvail < 0 Then
                    'Not found
                    MakeSecondSelected = False
                    Exit Function
                Else
                    'Move from available to selected
                    MoveToSelected(idxAvail)
                End If
            ElseIf IdxCurr = 0 Then
                'Currently the first selected, move down
                If uiListSelected.Items.Count < 2 Then
                    'Only one item selected, it cannot be second
                    MakeSecondSelected = False
                    Exit Function
                End If
                MoveDown(IdxCurr)
            End If
            IdxCurr = FindSelected(Name)
        End While
        MakeSecondSelected = True
    End Function

    Private Sub uiListSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiListSelected.SelectedIndexChanged
        'Eable buttons on a selected index change (user has made some sort of selection)
        EnableButtons()
    End Sub


    Private Sub uiListAvailable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiListAvailable.SelectedIndexChanged
        'Eable buttons on a selected index change (user has made some sort of selection)
        EnableButtons()
    End Sub


    'Enable the buttons on the multiselect
    Private Sub EnableButtons()

        'Enabled when more than one item in the selected list
        Dim enabled As Boolean = uiListSelected.Items.Count > 1 _
                                 AndAlso Not uiListSelected.SelectedIndex = -1

        uiMoveUp.Enabled = enabled
        uiMoveDown.Enabled = enabled
        enabled = uiListSelected.Items.Count > 0 _
                  AndAlso Not uiListSelected.SelectedIndex = -1
        uiBtnToAvailable.Enabled = enabled
        enabled = uiListAvailable.Items.Count > 0 _
                  AndAlso Not uiListAvailable.SelectedIndex = -1
        uiBtnToSelected.Enabled = enabled

    End Sub


    Private Sub uiBtnToSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnToSelected.Click
        MoveToSelected(uiListAvailable.SelectedIndex)
        RaiseEvent DataChanged()
    End Sub

    Private Sub uiBtnToAvailable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnToAvailable.Click
        MoveToAvailable(uiListSelected.SelectedIndex)
        RaiseEvent DataChanged()
    End Sub

    Private Sub uiMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMoveUp.Click
        MoveUp(uiListSelected.SelectedIndex)
        RaiseEvent DataChanged()
    End Sub

    Private Sub uiMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMoveDown.Click
        MoveDown(uiListSelected.SelectedIndex)
        RaiseEvent DataChanged()
    End Sub

    Private Sub MultiSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '========================================  TR3841-789
        uiSplitter.IsSplitterFixed = True
        ' Fixed splitters keep the user from dragging the panel widths.
        uiSplitterTransfer.IsSplitterFixed = True
    End Sub
    ''' <summary>
    ''' After a removal, idx already points at the item that followed the removed one, so the same
    ''' index is kept, or clamped to the new last item. For example, removing index 4 of 5 selects
    ''' index 3, and removing index 1 of 5 selects the former index 2. Returns False only when the
    ''' list is now empty.
    ''' </summary>
    Private Function GetNextIndex(ByVal idx As Integer, ByRef ridx As Integer, ByVal lst As ListBox) As Boolean
        If idx >= 0 AndAlso idx < lst.Items.Count - 1 Then
            'Next index is this one, the item was not the last one in the available list
            ridx = idx
        ElseIf lst.Items.Count > 0 Then
            'The item was the last one, set the index to the last one
            ridx = lst.Items.Count - 1
        Else
            Return False
        End If
        Return True
    End Function

End Class
