''' <summary>
'''Logic behind the properties view user control
''' </summary>
Friend Class PropertiesControl
    '''<summary>Specifies the view style when initializing or setting the properties data</summary>
    Enum ViewStyles
        PropertiesView
        ValidationView
        VerifyView
        CrossReferenceView
    End Enum

    'Used for finding text inside the richtextbox
    Private _start As Integer = 0
    ''' <summary>
    ''' Holds the last Find result, which is -1 when the text was not found.
    ''' </summary>
    Private _indexOfSearchText As Integer = 0
    Private _findButtonClicked As Boolean = True

    ''' <summary>
    ''' The XML storage for properties.
    ''' </summary>
    ''' <remarks>
    ''' As expected form
    '''     <Properties>
    '''        <Property>
    '''            <Name>PropertyName</Name>
    '''            <Value>PropertyValue</Value>
    '''        </Property>
    '''    </Properties>
    ''' </remarks>
    Private _propertyString As String

    Friend Event Cancel()
    Friend Event Close()

#Region "Interfaces used to Initialize and set the view properties"

    ''' <summary>
    ''' Initializes the form with a Property "view style"
    ''' </summary>
    Public Sub Initialize(Optional viewStyle As ViewStyles = ViewStyles.PropertiesView)
        'Set default values for the properties view
        Select Case viewStyle
            ' Only the properties view shows OK, so only that view lets the user raise Close.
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
    ''' Initializes the form with an XML string for the properties data
    ''' </summary>
    ''' <param name="propertyString">XML string for properties data</param>
    ''' <param name="viewStyle">View style </param>
    Public Sub Initialize(propertyString As String, Optional viewStyle As ViewStyles = ViewStyles.PropertiesView)

        SetPropertyData(propertyString)

        'Set default values for the properties view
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

#End Region


    ''' <summary>
    ''' Sets the properties data via XML string
    ''' </summary>
    ''' <param name="propertyString">XML string for properties</param>
    Public Sub SetPropertyData(propertyString As String)
        _propertyString = propertyString
        uiProperties.Text = _propertyString

    End Sub

    ''' <summary>
    ''' Creates the file Save Dialog
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim filterText As String

        filterText = "Text Files (*.txt)|*.txt"
        filterText = filterText & "|"
        filterText = filterText & "All Files (*.*)|*.*"

        Using saveFileDialog As New SaveFileDialog
            ' Added when the user types a name without an extension.
            saveFileDialog.DefaultExt = "txt"
            saveFileDialog.Filter = filterText
            ' FilterIndex is 1-based, so this preselects the text file filter.
            saveFileDialog.FilterIndex = 1

            ' Cancelling the dialog writes nothing.
            If saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    ' False overwrites an existing file instead of appending. The stored string is
                    ' written exactly as it was passed to SetPropertyData, not the displayed text.
                    My.Computer.FileSystem.WriteAllText(saveFileDialog.FileName, _propertyString, False)
                Catch ex As Exception
                    ' Write failures are reported instead of thrown, so the control stays open.
                    MsgBox("Could not save the file due to the following error:" & vbNewLine & vbNewLine & ex.Message)
                End Try
            End If
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        RaiseEvent Close()

    End Sub

    ''' <summary>
    ''' Expands the RichTextBox to highlight the current line
    ''' </summary>
    Private Sub RichTextBox1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiProperties.MouseClick

        Dim firstCharIndex As Integer = uiProperties.GetFirstCharIndexOfCurrentLine

        If firstCharIndex <> -1 Then
            Dim curLine As Integer = uiProperties.GetLineFromCharIndex(firstCharIndex)
            Dim firstIndexCurLine As Integer = uiProperties.GetFirstCharIndexFromLine(curLine)
            ' Selecting up to the first character of the next line includes the current line
            ' break.
            Dim firstIndexNextLine As Integer = uiProperties.GetFirstCharIndexFromLine(curLine + 1)

            ' The last line has no following line, so the selection runs to the end of the text.
            ' For "ab" & vbLf & "cd", clicking the second line selects from 3 for 2 characters.
            If firstIndexNextLine = -1 Then
                firstIndexNextLine = uiProperties.TextLength
            End If

            uiProperties.Select(firstIndexCurLine, firstIndexNextLine - firstIndexCurLine)
        End If
    End Sub

    ''' <summary>
    ''' Changes the cursor to default when not within the RichTextBoxs's hotspot
    ''' Override the RichTextBox's default cursor implementation
    ''' </summary>
    Private Sub RichTextBox1_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiProperties.MouseMove
        Cursor = Cursors.Default
    End Sub

#Region "Find Control"
    Private Sub btnFindNext_Click(sender As Object, e As EventArgs) Handles btnFindNext.Click
        'Clear last selected area to white
        uiProperties.SelectionBackColor = Color.White

        Dim matchIndex As Integer = 0
        Dim NumOfMatch = 0

        If _findButtonClicked = True Then
            If txtFind.Text.Length > 0 Then
                ' With an empty search box the search is skipped and matchIndex stays 0, so HighlightChar
                ' selects nothing and sets _start back to 0.
                matchIndex = FindText(txtFind.Text.Trim, _start, uiProperties.Text.Length)
            End If

            HighlightChar(matchIndex)
            ' Brings the highlighted match into view.
            uiProperties.ScrollToCaret()
            Exit Sub
        End If
        While _findButtonClicked = False
            If txtFind.Text.Length > 0 Then
                matchIndex = FindText(txtFind.Text.Trim, _start, uiProperties.Text.Length)

                If matchIndex >= 0 Then
                    NumOfMatch += 1
                End If
                If matchIndex = -1 Then
                    If NumOfMatch = 0 Then
                        MessageBox.Show("There are no matches for " & txtFind.Text, "Can't Find", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        _indexOfSearchText = 0
                        Exit Sub
                    Else
                        _indexOfSearchText = 0
                    End If
                End If
            Else
                uiProperties.Select(0, uiProperties.TextLength)
                uiProperties.SelectionBackColor = Color.White
                Exit Sub
            End If
            HighlightChar(matchIndex)

        End While
    End Sub


    Private Function FindText(ByVal txtToSearch As String, ByVal searchStart As Integer, ByVal searchEnd As Integer) As Integer
        Dim returnValue As Integer = -1

        'If the search string is not found stop searching
        If searchStart > 0 AndAlso searchEnd > 0 AndAlso _indexOfSearchText >= 0 Then
            uiProperties.Undo()
        End If

        If searchStart >= 0 AndAlso _indexOfSearchText >= 0 Then
            ' When the last match ended at the end of the text, searchStart equals searchEnd, so
            ' Find is skipped and -1 comes back, which triggers the wrap-around reset. A searchEnd
            ' of -1 means search to the end of the text.
            If searchEnd > searchStart OrElse searchEnd = -1 Then
                _indexOfSearchText = uiProperties.Find(txtToSearch, searchStart, searchEnd, RichTextBoxFinds.None)
                If _indexOfSearchText <> -1 Then
                    returnValue = _indexOfSearchText
                End If
            End If
        End If

        Return returnValue
    End Function
    Private Sub HighlightChar(ByVal startIndex As Integer)
        If startIndex >= 0 Then
            uiProperties.SelectionBackColor = SystemColors.Highlight

            Dim length As Integer = txtFind.Text.Trim.Length()
            uiProperties.Select(startIndex, length)
            ' Start the next search just past this match so repeated clicks step through the
            ' occurrences; a match at 10 for "abc" makes the next search start at 13.
            _start = startIndex + length
        Else
            ' No match is left, so reset the position and the next click wraps around to the first
            ' occurrence.
            _findButtonClicked = True
            _start = 0
            _indexOfSearchText = 0
        End If
    End Sub
    Private Sub txtFind_KeyUp(sender As Object, e As KeyEventArgs) Handles txtFind.KeyUp
        If e.KeyCode = Keys.Enter Then
            btnFindNext.PerformClick()
        End If
    End Sub
#End Region

End Class

Enum DisallowCode
    InvalidSecurityLevel
    BlockIsNotAssigned
    BlockDoesNotExist
    PortDoesNotExist
    AssignedBlockDoesNotExist
    AssignedBlockIsNotAssigned
    AssignedPortDoesNotExist
End Enum
