Imports System.IO

''' <summary>
''' Static class containing additional utilities methods useful to work with files.
''' </summary>
Public NotInheritable Class FileUtils
    ''' <summary>
    ''' Private constructor, because all members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "CreateFile Methods"
    ''' <summary>
    ''' Creates a file on disk.
    ''' </summary>
    ''' <param name="data">The data to write to the file.</param>
    ''' <param name="fileNameAndPath">The file name and path.</param>
    ''' <remarks>The original content of the file will be deleted if the file already exists.</remarks>
    Public Shared Sub CreateFile(ByVal data As Byte(), ByVal fileNameAndPath As String)
        ' Declared outside the Try so the Catch can close it. It stays Nothing if opening
        ' fails, and DisposeFileStream skips Nothing.
        Dim fstream As System.IO.FileStream = Nothing

        Try
            ' FileMode.Create truncates an existing file instead of failing.
            fstream = New System.IO.FileStream(fileNameAndPath, FileMode.Create, FileAccess.ReadWrite)  ' Allow to read and write the file stream.
            ' A Nothing data array throws here and takes the Catch path.
            fstream.Write(data, 0, data.Length)  ' Write the data to file.
            ' The stream is closed before the timestamps are set.
            DisposeFileStream(fstream)
            fstream = Nothing
            File.SetLastWriteTime(fileNameAndPath, System.DateTime.Now)
            File.SetLastAccessTime(fileNameAndPath, System.DateTime.Now)
        Catch ex As Exception
            DisposeFileStream(fstream)

            System.Windows.Forms.MessageBox.Show(ex.Message, String.Format(MLString.ml_string(65, "Error Writing Data To File:  {0}"), fileNameAndPath), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The message box is shown first, and then the caller still receives the
            ' exception.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Creates a file on disk.
    ''' </summary>
    ''' <param name="text">The text to write to the file.</param>
    ''' <param name="fileNameAndPath">The file name and path.</param>
    ''' <param name="filter">The filter to display to user if fileNameAndPath is empty and dialog is shown.</param>
    ''' <param name="filterIndex">The default filter index to display to user.</param>
    ''' <param name="dialogTitle">The title to display on the save file dialog.</param>
    ''' <param name="initialDirectory">The directory where the save file dialog will open.</param>
    ''' <remarks>The original content of the file will be deleted if the file already exists.</remarks>
    Public Shared Function CreateTextFile(ByVal text As String, Optional ByRef fileNameAndPath As String = "", _
                                          Optional ByVal filter As String = "*EMPTY*", Optional ByVal filterIndex As Integer = 1, _
                                          Optional ByVal dialogTitle As String = "*EMPTY*", Optional ByVal initialDirectory As String = "") As Boolean

        ' Returns False only when the user cancels the dialog. Write errors are rethrown after
        ' the message box, so the Catch never returns a value.
        Dim operationSucceeded As Boolean = True

        ' Setup defaults if no values are passed in
        If filter = "*EMPTY*" Then
            ' "*EMPTY*" marks a value that was not passed, so an explicit empty string still
            ' reaches the dialog. Dialog filters alternate description|pattern, hence the "|"
            ' between the two pairs.
            filter = MLString.ml_string(225, "Text Files (*.txt)|*.txt")
            filter += "|"
            filter += MLString.ml_string(217, "All Files (*.*)|*.*")
        End If
        If dialogTitle = "*EMPTY*" Then dialogTitle = MLString.ml_string(67, "Save File As...")

        Try
            ' Show file dialog if file name was not passed in
            If String.IsNullOrEmpty(fileNameAndPath) Then
                Using sfd As New SaveFileDialog()
                sfd.Filter = filter
                sfd.FilterIndex = filterIndex
                ' RestoreDirectory puts the process current directory back after the dialog
                ' closes, so relative paths used elsewhere still resolve as before.
                sfd.RestoreDirectory = True
                sfd.Title = dialogTitle
                sfd.InitialDirectory = initialDirectory

                Dim result As DialogResult = sfd.ShowDialog()
                ' On cancel nothing is written and fileNameAndPath keeps its empty value.
                If result <> DialogResult.OK Then Return False
                ' This is written back through the ByRef parameter so the caller learns the
                ' chosen path.
                fileNameAndPath = sfd.FileName
                End Using
            End If

            ' Write the text to the file
            Using writer As StreamWriter = File.CreateText(fileNameAndPath)
                ' File.CreateText, on the line above, truncates an existing file or creates a new
                ' one and writes UTF-8.
                writer.Write(text)
            End Using
            ' The writer is flushed and closed before the timestamps are set, so no buffered
            ' write lands after them; a failed write closes it too.

            File.SetLastWriteTime(fileNameAndPath, System.DateTime.Now)
            File.SetLastAccessTime(fileNameAndPath, System.DateTime.Now)
        Catch ex As Exception
            ' By now fileNameAndPath holds the dialog choice, so the title names the file that
            ' failed.
            System.Windows.Forms.MessageBox.Show(ex.Message, String.Format(MLString.ml_string(68, "Error Writing Text To File:  {0}"), fileNameAndPath), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            operationSucceeded = False
            Throw
        End Try

        Return operationSucceeded
    End Function
#End Region


    ''' <summary>
    ''' Open a file and return the data as Ascii Text.
    ''' </summary>
    Public Shared Function OpenTextFile(Optional ByRef fileNameAndPath As String = "", _
                                        Optional ByVal showFilePathInFormTitle As Boolean = True, _
                                        Optional ByVal initialDirectory As String = "") As String

        Dim returnData As String = String.Empty
        Dim fStream As FileStream = Nothing

        Try
            ' Get the selected file path and name from the user if not passed in
            If String.IsNullOrEmpty(fileNameAndPath) Then
                Using ofd As New OpenFileDialog
                ofd.Filter = MLString.ml_string(66, "Text Files (*.txt)|*.txt|All Files (*.*)|*.*")
                ' FilterIndex is 1-based, so 2 selects the second description|pattern pair.
                ofd.FilterIndex = 2
                ofd.RestoreDirectory = True
                ofd.InitialDirectory = initialDirectory
                ofd.Title = MLString.ml_string(69, "Open File as Text...")

                Dim result As DialogResult = ofd.ShowDialog()
                ' Cancelling returns an empty string, the same result as an empty file, and
                ' leaves fileNameAndPath unchanged.
                If result <> DialogResult.OK Then Return String.Empty   ' User cancelled the operation
                fileNameAndPath = ofd.FileName
                End Using
            End If

            ' Open a stream to the file
            fStream = File.Open(fileNameAndPath, FileMode.Open, FileAccess.Read, FileShare.Read)

            ' Read the data from the stream
            If fStream IsNot Nothing Then
                ' CInt throws OverflowException for a file of 2 GB or more.
                Dim numBytes As Integer = CInt(fStream.Length)
                ' For an empty file numBytes is 0, which makes this a zero-length array.
                Dim data(0 To numBytes - 1) As Byte

                fStream.Read(data, 0, numBytes)
                returnData = BinaryUtils.ByteArrayToAscii(data)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, MLString.ml_string(70, "Error Opening Text File"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The Finally block still closes the stream on this rethrow path.
            Throw
        Finally
            ' Close the output file stream.
            DisposeFileStream(fStream)
        End Try

        Return returnData
    End Function

#Region "OpenTextFileAndDisplay"
    ''' <summary>
    ''' Open a file and display the data in a new window.
    ''' </summary>
    ''' <param name="fileNameAndPath">The name and path to the file.</param>
    ''' <param name="showFilePathInFormTitle">A boolean flag.  True will set the form title to be the file path, otherwise only the file's name will be used.</param>
    ''' <param name="owner">The owner for a modal display.</param>
    ''' <param name="isViewModal">A boolean flag.  True will show the Viewer modally.  False (default) will show it non-modally.</param>
    ''' <param name="initialDirectory">The initial directory for the OpenFileDialog to be displayed in.</param>
    Public Shared Sub OpenTextFileAndDisplay(Optional ByRef fileNameAndPath As String = "", _
                                             Optional ByVal showFilePathInFormTitle As Boolean = True, _
                                             Optional ByVal owner As IWin32Window = Nothing, _
                                             Optional ByVal isViewModal As Boolean = False, _
                                             Optional ByVal initialDirectory As String = "")

        ' Get the file's ascii contents
        Dim fileContents As String = OpenTextFile(fileNameAndPath, showFilePathInFormTitle, initialDirectory)

        ' Display the output text in the Text File Viewer
        Dim viewer As New TextFileViewer
        ' After a cancelled dialog both fileContents and fileNameAndPath are empty, and an
        ' empty viewer is still shown.
        viewer.WriteToOutput(fileContents)  ' Write the text to the output text box.
        ' fileNameAndPath holds the dialog choice here because OpenTextFile takes it ByRef.
        If showFilePathInFormTitle Then
            viewer.Text = fileNameAndPath
        Else
            viewer.Text = System.IO.Path.GetFileNameWithoutExtension(fileNameAndPath)
        End If


        If isViewModal Then
            viewer.ShowDialog(owner)
            ' ShowDialog does not dispose the form when it closes, so it is disposed here.
            viewer.Dispose()
        Else
            ' Show returns at once. A form shown non-modally is disposed when the user closes
            ' it.
            viewer.Show()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Creates the file if it does not exist. Unlike CreateFile, errors propagate with no
    ''' message box.
    ''' </summary>
    Public Shared Sub AppendLineToFile(ByVal line As String, ByVal fileNameAndPath As String)

        Using writer As StreamWriter = File.AppendText(fileNameAndPath)
            writer.WriteLine(line)
        End Using

        File.SetLastWriteTime(fileNameAndPath, System.DateTime.Now)
        File.SetLastAccessTime(fileNameAndPath, System.DateTime.Now)
    End Sub

    ''' <summary>
    ''' Same as AppendLineToFile, but without the trailing line break.
    ''' </summary>
    Public Shared Sub AppendTextToFile(ByVal text As String, ByVal fileNameAndPath As String)

        Using writer As StreamWriter = File.AppendText(fileNameAndPath)
            writer.Write(text)
        End Using

        File.SetLastWriteTime(fileNameAndPath, System.DateTime.Now)
        File.SetLastAccessTime(fileNameAndPath, System.DateTime.Now)
    End Sub

    Public Shared Function CheckFileName(ByVal fileName As String, Optional ByVal view As IStatusView = Nothing) As Boolean
        ' File.Exists also returns False for a directory, an invalid path, Nothing or an empty
        ' string.
        If (Not File.Exists(fileName)) Then
            If (view IsNot Nothing) Then
                view.UpdateMessage1(MLString.ml_string(71, "File does not exist!!  Please select a different file."))
            End If
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Dispose of an input StreamWriter.
    ''' </summary>
    Public Shared Sub DisposeStreamWriter(ByVal writer As StreamWriter)

        ' Nothing is ignored, so callers may pass a writer that was never opened.
        If writer IsNot Nothing Then
            ' Close the output file stream.
            writer.Flush()
            writer.Close()
            writer.Dispose()
            ' This clears only the ByVal copy. The caller's variable still refers to the
            ' closed writer.
            writer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Dispose of an input FileStream.
    ''' </summary>
    Public Shared Sub DisposeFileStream(ByVal fStream As FileStream)

        If fStream IsNot Nothing Then
            ' Close the output file stream.
            fStream.Flush()
            fStream.Close()
            fStream.Dispose()
            ' This clears only the ByVal copy. The caller's variable still refers to the
            ' closed stream.
            fStream = Nothing
        End If
    End Sub

#Region "ShowSaveFileDialog"
    ''' <summary>
    ''' Class to hold arguments for the file dialog.
    ''' </summary>
    Public Class FileDialogArguments
        ''' <summary>
        ''' By default a new file name is accepted, a missing folder is rejected and overwriting
        ''' asks first. FilterIndex 1 selects the first description|pattern pair.
        ''' </summary>
        Public Property CheckFileExists() As Boolean = False
        Public Property CheckPathExists() As Boolean = True
        Public Property DefaultExtension() As String
        Public Property FileName() As String
        Public Property FilterIndex() As Integer = 1
        Public Property Filter() As String
        Public Property InitialDirectory() As String
        Public Property OverwritePrompt() As Boolean = True
        Public Property Title() As String
    End Class

    ''' <summary>
    ''' Display a SaveFileDialog and return the file's path and name.
    ''' </summary>
    Public Shared Function ShowSaveFileDialog(ByRef args As FileDialogArguments) As DialogResult
        ' Checks the extension of the filename and the current 
        ' filter applied. If same applies otherwise adds the extension and renames the file used. 
        Dim dResult As DialogResult = Windows.Forms.DialogResult.Abort
        ' Using disposes the dialog on every path, including when ShowDialog throws.
        Using dlg As New SaveFileDialog()
            dlg.Filter = args.Filter
            dlg.FilterIndex = args.FilterIndex
            dlg.FileName = args.FileName
            dlg.Title = args.Title
            dlg.InitialDirectory = args.InitialDirectory
            dlg.DefaultExt = args.DefaultExtension
            dlg.OverwritePrompt = args.OverwritePrompt
            dlg.CheckPathExists = args.CheckPathExists
            dlg.CheckFileExists = args.CheckFileExists
            'We need to turn on addextension to prevent a bug in the savefiledialog control
            dlg.AddExtension = True
            AddHandler dlg.FileOk, AddressOf dlg_FileOk
            dResult = dlg.ShowDialog()
            'When user clicks on save button 
            If dResult = Windows.Forms.DialogResult.OK Then
                'Assigned user selected values
                args.FileName = dlg.FileName
                ' The chosen filter index is copied back so the caller can reopen the dialog
                ' on the same filter.
                args.FilterIndex = dlg.FilterIndex
                If dlg.FilterIndex > 0 Then
                    Dim arFilter As String() = args.Filter.Split(New Char() {"|"c})
                    'Specific filter applied in ddl
                    If arFilter.Count >= 2 * dlg.FilterIndex Then
                        ' Filter parts alternate description and pattern, so the pattern for
                        ' the 1-based FilterIndex n sits at array index 2n - 1. For "Text
                        ' (*.txt)|*.txt|All (*.*)|*.*" with index 2 that is "*.*". Only the
                        ' first of several ';'-separated patterns is used.
                        Dim selExt As String() = arFilter(dlg.FilterIndex * 2 - 1).Split(Chr(59))
                        Dim iPos As Integer = selExt(0).IndexOf(".")
                        Dim selStrExt As String = selExt(0)
                        ' The extension is the text after the first period, so "*.txt" gives
                        ' "txt". A pattern with no period is used whole.
                        If iPos >= 0 Then selStrExt = selExt(0).Substring(iPos + 1)

                        'Check whether an extension for all file types is selected 
                        'If checked create path accordingly. 
                        'If not selected check whether the styled supplied exists in file name
                        If Not selStrExt.Equals("*") AndAlso Not args.FileName.EndsWith("." + selStrExt) Then
                            ' This is skipped for "*.*", whose extension is "*". EndsWith
                            ' compares case-sensitively.
                            args.FileName += "." + selStrExt
                        End If
                    End If
                End If
            End If
            ' The handler is detached before the Using block disposes the dialog.
            RemoveHandler dlg.FileOk, AddressOf dlg_FileOk
        End Using
        Return dResult
    End Function

    ''' <summary>
    ''' Handler to check if Path too large becasue of extension addition
    ''' in ShowSaveFileDialog. This is called when the user presses the save button is ShowSaveFileDialog function 
    ''' </summary>
    Private Shared Sub dlg_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Reading FileName is the only step in the Try. The save is cancelled only when that
        ' read raises PathTooLongException.
        Try
            If (TypeOf (sender) Is SaveFileDialog) Then
                Dim sfd As SaveFileDialog = DirectCast(sender, SaveFileDialog)
                Dim fn As String = sfd.FileName
            End If
        Catch ex As PathTooLongException
            Dim msg As String = MLString.ml_string(218, "The file name(s) would be too long for the destination folder.  You can shorten the file name and try again, or try a location that has a shorter path.")
            Dim title As String = MLString.ml_string(219, "Destination Path Too Long")

            'Changes for RD-13094 - Custom Error Message Box for in Viewer Print , Save, Export Dialogs
            CustomMessageBoxController.ShowMessage(msg, "", title, MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
            ' Cancelling FileOk keeps the dialog open so the user can choose a shorter name.
            ' Other exception types are not caught here.
            e.Cancel = True
        End Try
    End Sub
#End Region
End Class
