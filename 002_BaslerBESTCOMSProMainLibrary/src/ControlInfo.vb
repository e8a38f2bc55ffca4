''' <summary>
''' Displays a caption in its uiText label and raises ShowInfo with itself as sender whenever the
''' label or the control's own surface is clicked.
''' </summary>
Public Class ControlInfo

#Region "Events"

    Public Event ShowInfo(ByVal sender As Object)

#End Region

#Region "Private members"

    Private _caption As String

#End Region

#Region "Properties"

    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            _caption = value
            ' The label is updated on every set, so the stored caption and the shown text stay
            ' equal.
            uiText.Text = _caption
        End Set
    End Property

#End Region

#Region "Event handlers"

    Private Sub uiText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiText.Click
        RaiseEvent ShowInfo(Me)
    End Sub

    ''' <summary>
    ''' Covers clicks that land outside the label.
    ''' </summary>
    Private Sub ControlInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        RaiseEvent ShowInfo(Me)
    End Sub

#End Region

End Class
