' Shows a block of property text in a rich text box, where the user can export it to a text file,
' select a whole line by clicking, and step through matches of a search term. Initialize must run
' first: it stores the application object that Help uses and decides whether the OK button is
' shown. Find Next, which Enter in the search box also triggers, goes through FindText and
' HighlightChar. These share _start and _indexOfSearchText, so each click resumes after the last
' match and wraps to the top once none remain.
Imports Basler.BESTCOMSPro.MainLibrary

Friend Class PropertiesControl

#Region " Enums and Declarations "
	''' <summary>
	''' Only PropertiesView shows the OK button; every other style hides it.
	''' </summary>
	Public Enum ViewStyles
		PropertiesView
		ValidationView
		VerifyView
		CrossReferenceView
	End Enum

    Private _app As IApplication
    ''' <summary>
    ''' Character offset where the next search begins; it moves past each match and returns to 0
    ''' when a search fails.
    ''' </summary>
    Private _start As Integer = 0
    ''' <summary>
    ''' Result of the last RichTextBox.Find call. After a failed find it holds -1, which stops
    ''' FindText from searching until HighlightChar resets it to 0.
    ''' </summary>
    Private _indexOfSearchText As Integer = 0
    ''' <summary>
    ''' Chooses between a single search step and the looping branch in btnFindNext_Click. Only
    ''' HighlightChar assigns it, and only to True.
    ''' </summary>
    Private _findButtonClicked As Boolean = True
    ''' <summary>
    ''' Kept apart from the box text, so Export writes this string as it was last set.
    ''' </summary>
    Private _propertyString As String

    Friend Event Cancel()
    Friend Event Close()

#End Region

#Region " Public Methods "
	Public Sub Initialize(ByVal app As IApplication, Optional ByVal viewStyle As ViewStyles = ViewStyles.PropertiesView)
		_app = app

		Select Case viewStyle
			Case ViewStyles.PropertiesView
                btnOK.Visible = True
			Case ViewStyles.ValidationView
                btnOK.Visible = False
			Case ViewStyles.VerifyView
                btnOK.Visible = False
			Case ViewStyles.CrossReferenceView
                btnOK.Visible = False
		End Select
	End Sub

	''' <summary>
	''' Same as the other overload, except it also loads the text through SetPropertyData.
	''' </summary>
	Public Sub Initialize(ByVal app As IApplication, ByVal propertyString As String, Optional ByVal viewStyle As ViewStyles = ViewStyles.PropertiesView)
		_app = app

		SetPropertyData(propertyString)

		Select Case viewStyle
			Case ViewStyles.PropertiesView
                btnOK.Visible = True
			Case ViewStyles.ValidationView
                btnOK.Visible = False
			Case ViewStyles.VerifyView
                btnOK.Visible = False
			Case ViewStyles.CrossReferenceView
                btnOK.Visible = False
		End Select
	End Sub

    Public Sub SetPropertyData(ByVal propertyString As String)
        _propertyString = propertyString
        uiProperties.Text = _propertyString
    End Sub

#End Region

#Region " Private EventHandlers "

	Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim filter As String

        ' Each filter part is a localized string looked up by id, with an English default.
        ' FilterIndex 1 makes Text Files the first choice.
        filter = ml_string(996, "Text Files (*.txt)|*.txt")
        filter = filter & "|" & ml_string(995, "All Files (*.*)|*.*")

        Using dlg As New SaveFileDialog()
            dlg.DefaultExt = "txt"
            dlg.Filter = filter
            dlg.FilterIndex = 1
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' Save the file
                    My.Computer.FileSystem.WriteAllText(dlg.FileName, Me._propertyString, False)
                Catch ex As Exception
                    MsgBox(ml_string(195, "Could not save the file due to the ") & ml_string(196, "following error:") + vbCrLf + vbCrLf + ex.Message)
                End Try
            End If
        End Using
	End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Relies on _app, which Initialize sets, so Help fails if Initialize was never called.
        _app.ProcessShellCommand(ShellCommands.Command.Help, Nothing)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RaiseEvent Close()
    End Sub

    Private Sub RichTextBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiProperties.MouseClick
        Dim i As Integer = uiProperties.GetFirstCharIndexOfCurrentLine()
        If i <> -1 Then
            Dim line As Integer = uiProperties.GetLineFromCharIndex(i)
            Dim start As Integer = uiProperties.GetFirstCharIndexFromLine(line)
            ' The start of the next line marks where the clicked line ends. On the last line there
            ' is no next line and this returns -1, so the line runs to the end of the text. For
            ' example, if the line starts at 10 and the next at 25, 15 characters are selected,
            ' including the line break.
            Dim [end] As Integer = uiProperties.GetFirstCharIndexFromLine(line + 1)
            If [end] = -1 Then [end] = uiProperties.TextLength
            uiProperties.[Select](start, [end] - start)
        End If
    End Sub

    Private Sub RichTextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uiProperties.MouseMove
        ' Forces the arrow pointer over the read-only text instead of the text cursor.
        Cursor = Cursors.Default
    End Sub
    Private Sub btnFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindNext.Click
        uiProperties.SelectionBackColor = Color.White
        Dim start As Integer = 0
        Dim matchCount As Integer = 0
        If _findButtonClicked Then
            If txtFind.Text.Length > 0 Then
                ' Searches from _start to the end of the text. For "abc abc" and the term "abc",
                ' the first click finds 0, the second finds 4, and the third finds nothing because
                ' _start is 7. HighlightChar(-1) then resets _start, so the fourth click finds 0
                ' again.
                start = FindText(txtFind.Text.Trim(), _start, uiProperties.Text.Length)
            End If
            HighlightChar(start)
            uiProperties.ScrollToCaret()
        Else
            ' Counts matches as it repeats the search. If none are found at all, it reports that
            ' and stops.
            While _findButtonClicked = False
                If txtFind.Text.Length > 0 Then
                    start = FindText(txtFind.Text.Trim(), _start, uiProperties.Text.Length)
                    If start >= 0 Then matchCount += 1
                    If start = -1 Then
                        If matchCount = 0 Then
                            MessageBox.Show(ml_string(197, "There are no matches for ") & txtFind.Text, ml_string(198, "Can't Find"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                            _indexOfSearchText = 0
                            Exit Sub
                        Else
                            _indexOfSearchText = 0
                        End If
                    End If
                Else
                    ' An empty search term clears the highlight across the whole text.
                    uiProperties.[Select](0, uiProperties.TextLength)
                    uiProperties.SelectionBackColor = Color.White
                    Exit Sub
                End If
                HighlightChar(start)
            End While
        End If
    End Sub

    Private Function FindText(ByVal txtToSearch As String, ByVal searchStart As Integer, ByVal searchEnd As Integer) As Integer
        Dim returnedIndex As Integer = -1
        ' After the first search, Undo reverts the box's latest undoable change before searching
        ' again.
        If searchStart > 0 AndAlso searchEnd > 0 AndAlso _indexOfSearchText >= 0 Then
            uiProperties.Undo()
        End If
        If searchStart >= 0 AndAlso _indexOfSearchText >= 0 Then
            ' An end of -1 means search to the end of the text. When start equals end, as at the
            ' end of the text, nothing is searched and the function returns -1.
            If searchEnd > searchStart OrElse searchEnd = -1 Then
                _indexOfSearchText = uiProperties.Find(txtToSearch, searchStart, searchEnd, RichTextBoxFinds.None)
                If _indexOfSearchText <> -1 Then
                    returnedIndex = _indexOfSearchText
                End If
            End If
        End If
        Return returnedIndex
    End Function


    Private Sub HighlightChar(ByVal startIndex As Integer)
        If startIndex >= 0 Then
            ' This color applies to the current selection, which is set before the match gets
            ' selected on the next line.
            uiProperties.SelectionBackColor = SystemColors.Highlight
            Dim matchLength As Integer = txtFind.Text.Trim().Length
            uiProperties.[Select](startIndex, matchLength)
            ' The match length comes from the trimmed term, the same string FindText searched for.
            _start = startIndex + matchLength
        Else
            ' A miss resets all search state, so the next Find Next starts again from the top.
            _findButtonClicked = True
            _start = 0
            _indexOfSearchText = 0
        End If
    End Sub


    Private Sub txtFind_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFind.KeyUp
        If e.KeyCode = Keys.Enter Then
            btnFindNext.PerformClick()
        End If
    End Sub
#End Region


End Class
