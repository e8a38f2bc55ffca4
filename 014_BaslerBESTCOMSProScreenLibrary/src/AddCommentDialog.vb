Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Asks for the text of a diagram comment block, new (Add) or changed (Edit). CommentText holds
''' the text shown at start and the text entered when the result is OK.
''' </summary>
Friend Class AddCommentDialog
    Inherits Form

    ''' <summary>
    ''' AcceptsReturn lets Enter start a new line in the multiline box instead of pressing the OK
    ''' button.
    ''' </summary>
    Private ReadOnly uiComment As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical, .AcceptsReturn = True}
    ''' <summary>
    ''' Each button's DialogResult closes the modal dialog with that result, so no click handler is
    ''' needed.
    ''' </summary>
    Private ReadOnly uiOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right}
    Private ReadOnly uiCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right}

    Public Sub New()
        Size = New Size(400, 220)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        buttons.Controls.Add(uiOK)
        buttons.Controls.Add(uiCancel)
        ' Docking lays out the last-added control first. The button panel therefore takes the
        ' bottom strip, the Fill text box gets the rest, and Cancel sits right of OK.
        Controls.Add(uiComment)
        Controls.Add(buttons)
        AcceptButton = uiOK
        ' Escape works as Cancel.
        CancelButton = uiCancel
    End Sub

    Public Property CommentText As String
        Get
            Return uiComment.Text
        End Get
        Set(value As String)
            uiComment.Text = value
        End Set
    End Property

    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As IApplication, ByVal config As ConfigType, ByVal mode As CommentBlockEditMode) As DialogResult
        ' Only mode affects the dialog here. Edit gives the title "Edit Comment" and any other
        ' mode gives "Add Comment".
        Text = If(mode = CommentBlockEditMode.Edit, "Edit Comment", "Add Comment")
        ' Callers read CommentText after this returns OK.
        Return MyBase.ShowDialog(owner)
    End Function
End Class
