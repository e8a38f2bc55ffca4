Imports Basler.BESTCOMSPro.Utilities

''' <summary>An event properties form.</summary>
''' <remarks>an event properties form. Shown when adding events to online meters.</remarks>
Friend Class EventProperties

  'If comments changed
  Private _dirty As Boolean = False

  'The comments
  Private _comments As String

#Region "Show Dialog"

  ''' <summary>
  ''' Shows the event properties dialog.
  ''' </summary>
  Public Shadows Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window,
                                     ByVal text As String) As System.Windows.Forms.DialogResult
    uiHeader.Text = text
    ' With these hidden, the Shown handler shrinks the form.
    Label1.Visible = False
    uiComments.Visible = False
    Return MyBase.ShowDialog(owner)
  End Function

  ''' <summary>
  ''' Shows the event properties dialog.
  ''' </summary>
  Public Shadows Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window,
                                     ByVal text As String,
                                     ByVal comments As String) As System.Windows.Forms.DialogResult
    uiHeader.Text = text
    uiComments.Text = comments
    ' Keep the original text so OK can tell whether it changed.
    _comments = comments
    Return MyBase.ShowDialog(owner)
  End Function

#End Region

#Region "Properties"

  ''' <summary>
  ''' The event comments.
  ''' </summary>
  Public ReadOnly Property Comments() As String
    Get
      Return _comments
    End Get
  End Property

  ''' <summary>
  ''' If comments changed
  ''' </summary>
  Public ReadOnly Property IsDirty() As Boolean
    Get
      Return _dirty
    End Get
  End Property

#End Region

#Region "Export File"

  ''' <summary>
  ''' Exports event comments into an event comment file since event
  ''' comments are stored by core in an accomanying text file.
  ''' </summary>
  Private Sub Export()
    'Export fremwork file
    Dim header = uiHeader.Text
    Dim comments = uiComments.Text
    FileUtils.CreateTextFile(header & comments)
    _dirty = False
  End Sub

  ''' <summary>
  ''' Exports the comments.
  ''' </summary>
  Private Sub uiExport_Click(sender As Object,
                             e As System.EventArgs) Handles uiExport.Click
    Export()
  End Sub

#End Region

#Region "Set Properties"

  ''' <summary>
  ''' Closes the event properties dialog box.
  ''' </summary>
  Private Sub uiOK_Click(sender As Object,
                         e As System.EventArgs) Handles uiOK.Click
    ' Only OK updates these; Cancel leaves the prior comments and flag untouched.
    _dirty = (_comments <> uiComments.Text)
    _comments = uiComments.Text
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

#End Region

#Region "Size"

  ' Adjust the size if the Comments are not visible
  Private Sub EventProperties_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    If Not Label1.Visible Then
      ' Shrink the form by the hidden label and comments box so no empty gap is left. This runs in
      ' Shown because Visible reads False for any control before its form is on screen.
      Dim height As Integer = Me.Height - Label1.Height - uiComments.Height
      ' Only the height is applied; the zero x, y and width are ignored.
      Me.SetBounds(0, 0, 0, height, BoundsSpecified.Height)
    End If
    ' Keeps the read-only header from showing selected.
    uiHeader.SelectionLength = 0
  End Sub

#End Region

End Class
