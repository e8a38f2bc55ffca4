''' <summary>
''' Shows which PDF document belongs here (FileName) and opens it in the system's PDF viewer
''' when the link is clicked. No document: nothing to open.
''' </summary>
Public Class BaslerPdfViewer
    Inherits UserControl

    Private ReadOnly _link As New LinkLabel With {.Dock = DockStyle.Fill}
    Private _fileName As String = String.Empty

    Public Sub New()
        Controls.Add(_link)
        AddHandler _link.LinkClicked, Sub(sender, e) Process.Start(_fileName)
    End Sub

    Public Property FileName As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            _fileName = If(value, String.Empty)
            _link.Text = If(IO.File.Exists(_fileName), IO.Path.GetFileName(_fileName), String.Empty)
        End Set
    End Property

End Class
