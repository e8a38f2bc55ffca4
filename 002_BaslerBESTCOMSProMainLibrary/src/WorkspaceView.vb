' Runs a small modal dialog that confirms the workspace file to open or save. ShowDialog keeps the
' full path in _fileName and shows a width-shortened copy in the label. The Select button opens an
' open or save file dialog, depending on the action passed in, and the chosen path replaces both
' the stored path and the label. FileName returns the full path, and Options is filled in when the
' form closes.
Imports System.IO

Friend Class WorkspaceView

#Region "Declarations"

    Private Const DLG_FILTER As String = "BESTspace™ File (*.wks)|*.wks"
    Private _action As WorkspaceAction
    ''' <summary>
    ''' The values are bit flags, so Settings Or Metering gives 3, meaning both.
    ''' </summary>
    <Flags()>
    Friend Enum WorkspaceOptions
        None = 0
        Metering = 1
        Settings = 2
    End Enum
    Private _options As WorkspaceOptions
    Private _fileName As String
    Private _InitialDirectory As String

#End Region

#Region "Public Methods"
    Public Function ShowDialog(ByVal filename As String, action As WorkspaceAction) As DialogResult
        _fileName = filename
        ' Only the label gets the shortened text; _fileName keeps the full path, which FileName
        ' returns.
        uiFilename.Text = ShortenPathString(filename, uiFilename.Width, uiFilename.Font)
        _action = action
        CheckEnableOK()
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property FileName As String
        Get
            Return _fileName
        End Get
    End Property

    Public ReadOnly Property Options As WorkspaceOptions
        Get
            Return _options
        End Get
    End Property

    Public Property InitialDirectory() As String
        Get
            Return _InitialDirectory
        End Get
        Set(ByVal value As String)
            _InitialDirectory = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Enable the OK button if we have a valid file name, disable otherwise
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckEnableOK()
        ' Tests the label text, which is empty only when the path given to ShowDialog or picked
        ' through Select was empty.
        If (Not String.IsNullOrEmpty(uiFilename.Text)) Then
            uiOK.Enabled = True
        Else
            uiOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Check to see if the path can fit within the specified UI space
    ''' {First}\...\{Second to last}
    ''' </summary>
    ''' <param name="pathString"></param>
    ''' <param name="targetWidth"></param>
    ''' <param name="targetFont"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ShortenPathString(ByVal pathString As String, ByVal targetWidth As Integer, ByVal targetFont As Font) As String
        ' With ModifyString, MeasureText writes the shortened text back into the string it is
        ' given, so a copy is measured to keep the caller's path unchanged.
        Dim returnString As String = New String(pathString.ToCharArray())
        ' PathEllipsis replaces middle folders with an ellipsis so the text fits the width; the
        ' height of 0 leaves only the width as a limit.
        TextRenderer.MeasureText(returnString, targetFont, New Size(targetWidth, 0), TextFormatFlags.ModifyString Or TextFormatFlags.PathEllipsis)
        Return returnString
    End Function

#End Region

#Region "UI Event Handlers"

    ''' <summary>
    ''' Select a file to open
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiSelect.Click
        If _action = WorkspaceAction.Open Then
            ' The file name is taken from the label's last segment, and the start folder is the
            ' current file's folder, or InitialDirectory when there is no current file.
            Using openDlg As New OpenFileDialog() With {.Filter = DLG_FILTER, .Title = MLString.ml_string(469, "Open BESTspace™"), .FileName = Path.GetFileName(uiFilename.Text), .InitialDirectory = If(String.IsNullOrEmpty(_fileName), _InitialDirectory, Path.GetDirectoryName(_fileName))}
                If openDlg.ShowDialog = DialogResult.OK Then
                    ' Cancelling the file dialog, or getting an empty name back, leaves the
                    ' earlier path and label unchanged.
                    If Not String.IsNullOrEmpty(openDlg.FileName) Then
                        _fileName = openDlg.FileName
                        uiFilename.Text = ShortenPathString(openDlg.FileName, uiFilename.Width, uiFilename.Font)
                    End If
                End If
            End Using
        Else
            Using saveDlg As New SaveFileDialog() With {.Filter = DLG_FILTER, .Title = MLString.ml_string(236, "Save BESTspace™"), .FileName = Path.GetFileName(uiFilename.Text), .InitialDirectory = If(String.IsNullOrEmpty(_fileName), _InitialDirectory, Path.GetDirectoryName(_fileName))}
                If saveDlg.ShowDialog = DialogResult.OK Then
                    If Not String.IsNullOrEmpty(saveDlg.FileName) Then
                        _fileName = saveDlg.FileName
                        uiFilename.Text = ShortenPathString(saveDlg.FileName, uiFilename.Width, uiFilename.Font)
                    End If
                End If
            End Using
        End If

        CheckEnableOK()
    End Sub

    Private Sub SaveWorkspaceView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close, whether by OK or Cancel, reports both Settings and Metering, whatever state
        ' the checkboxes are in.
        _options = WorkspaceOptions.Settings Or WorkspaceOptions.Metering
    End Sub

    Private Sub uiMetering_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Re-evaluates the OK button, although the check depends only on the file name text.
        CheckEnableOK()
    End Sub

    Private Sub uiSettings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckEnableOK()
    End Sub

#End Region

End Class
