' Edits a comments text shown under a header, and can export both to a text file in the directory
' passed to Initialize. After the form closes, callers read Comments and IsDirty. OK commits the
' edited text, while closing any other way leaves the original comments in place.
Imports Basler.BESTCOMSPro.Utilities

Friend Class SSEDataProperties
    Private _dirty As Boolean = False
    Private _comments As String
    Private _saveDir As String

    Public Sub New()
        MyBase.New

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Initialize(ByVal saveDir As String, ByVal header As String, ByVal comments As String)
        _comments = comments
        uiHeader.Text = header
        uiComments.Text = comments
        _saveDir = saveDir
    End Sub

    Public ReadOnly Property Comments As String
        Get
            Return _comments
        End Get
    End Property

    Public ReadOnly Property IsDirty As Boolean
        Get
            Return _dirty
        End Get
    End Property

    Private Sub Export()
        Dim header As String = uiHeader.Text
        Dim editedComments As String = uiComments.Text
        ' The header text and the edited comments are written to the file.
        FileUtils.CreateTextFile(header & editedComments, "", "*EMPTY*", 1, "*EMPTY*", _saveDir)
        _dirty = False
    End Sub

    Private Sub uiExport_Click(sender As Object, e As EventArgs) Handles uiExport.Click
        Export()
    End Sub

    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles uiOK.Click
        ' The form is dirty only when the text differs from the stored comments, so an unchanged
        ' "abc" gives False.
        _dirty = _comments <> uiComments.Text
        _comments = uiComments.Text
        Me.Close()

    End Sub
End Class
