Public Class GphChannelLabel
    'all the items that are added to the tree such as phases, equations, and channels
    'need to have a background color over the entire row.  I use a flow layout panel
    'with two large labels.
#Region "Events"
    Public Event LabelClick(ByVal sender As GphChannelLabel)
    Public Event LabelDblClick(ByVal sender As GphChannelLabel)
#End Region


#Region "Methods"
    'allow the user of the control to set the first and second items text
    Public Sub SetLabel1(ByVal txt As String)
        uiLabel1.Text = txt
    End Sub
    Public Sub SetLabel2(ByVal txt As String)
        uiLabel2.Text = txt
    End Sub

    'set the background color of the whole row
    Public Sub SetBackColor(ByVal clr As Color)
        uiFlow.BackColor = clr
    End Sub
#End Region

    ''' <summary>
    ''' Both labels and the uncovered panel area raise the same event with Me as sender, so a
    ''' handler cannot tell which label was clicked.
    ''' </summary>
    Private Sub uiLabel_Click(sender As Object, e As EventArgs) Handles uiLabel1.Click, uiLabel2.Click
        RaiseEvent LabelClick(Me)
    End Sub
    Private Sub uiFlow_MouseClick(sender As Object, e As MouseEventArgs) Handles uiFlow.MouseClick
        RaiseEvent LabelClick(Me)
    End Sub

    ''' <summary>
    ''' A double-click also raises LabelClick first, from its first click.
    ''' </summary>
    Private Sub uiLabel_DoubleClick(sender As Object, e As EventArgs) Handles uiLabel1.DoubleClick, uiLabel2.DoubleClick
        RaiseEvent LabelDblClick(Me)
    End Sub
    Private Sub uiFlow_DoubleClick(sender As Object, e As EventArgs) Handles uiFlow.DoubleClick
        RaiseEvent LabelDblClick(Me)
    End Sub

    ''' <summary>
    ''' Uses uiFlow's width, not the control's own; each label is set one pixel narrower than the
    ''' panel.
    ''' </summary>
    Private Sub GphChannelLabel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        'When the control is resized then resize the the labels to fit the space
        uiLabel1.Width = uiFlow.Width - 1
        uiLabel2.Width = uiFlow.Width - 1
    End Sub

End Class
