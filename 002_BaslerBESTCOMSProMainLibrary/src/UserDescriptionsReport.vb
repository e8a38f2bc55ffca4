' Writes and reads a plain text file that pairs block and block I/O names with their user
' descriptions, one "name===description" entry per line. Export walks the application's block list
' and writes each block's description, then those of its inputs and outputs. Import parses such a
' file into a name-to-description dictionary, then walks the same blocks, inputs and outputs and
' assigns each description whose name matches, inside a batch update. Both directions use
' description index 0 and the same delimiter, so an exported file can be imported back.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' A shared class to produce a text file of all user descriptions.
''' </summary>
Public NotInheritable Class UserDescriptionsReport

    ''' <summary>
    ''' Import splits each line on this exact string. A description that itself contains it keeps
    ''' only the text before its second occurrence.
    ''' </summary>
    Private Const DSC_NAME_DELIMITER As String = "==="
    Private Shared ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BestcomsPro.MainLibrary.UserDescriptionsReport")

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Save a text file of the user descriptions for blocks and block I/Os.
    ''' </summary>
    Public Shared Sub ExportUserDescriptions(app As IApplication)
        Dim filter As String = ml_string(494, "Text Files (*.txt)|*.txt")
        filter &= "|"
        filter &= ml_string(495, "All Files (*.*)|*.*")

        Dim args As New FileUtils.FileDialogArguments() With {.Filter = filter}
        args.InitialDirectory = AppDatabase.ReadSettingShared(AppSettingsEnum.LastSaveDirectory)
        ' A remembered directory that no longer exists falls back to empty, so the dialog picks
        ' its own starting location.
        If Not Directory.Exists(args.InitialDirectory) Then args.InitialDirectory = String.Empty

        If FileUtils.ShowSaveFileDialog(args) = DialogResult.OK Then
            Using sw As StreamWriter = File.CreateText(args.FileName)

                For Each blkp In app.BlockList
                    ' Get block user description and write to file
                    Dim dscp As String = blkp.get_UserDescription(0)
                    ' Blank or whitespace-only descriptions are not written. A later import
                    ' therefore leaves those items unchanged rather than clearing them.
                    If Not String.IsNullOrWhiteSpace(dscp) Then sw.WriteLine(String.Format("{0}{1}{2}", blkp.BlockName, DSC_NAME_DELIMITER, dscp))

                    ' Get input user descriptions and write to file
                    For Each bio In DirectCast(blkp, Block).get_InputList(True)
                        dscp = bio.get_UserDescription(0)
                        ' Inputs and outputs are written under their own names only, not prefixed
                        ' by the block name. Import matches them against a single shared
                        ' dictionary.
                        If Not String.IsNullOrWhiteSpace(dscp) Then sw.WriteLine(String.Format("{0}{1}{2}", bio.Name, DSC_NAME_DELIMITER, dscp))
                    Next

                    ' Get output user descriptions and write to file
                    For Each bio In DirectCast(blkp, Block).OutputList
                        dscp = bio.get_UserDescription(0)
                        If Not String.IsNullOrWhiteSpace(dscp) Then sw.WriteLine(String.Format("{0}{1}{2}", bio.Name, DSC_NAME_DELIMITER, dscp))
                    Next
                Next

                ' Flush and Close run explicitly before the Using block disposes the writer.
                sw.Flush()
                sw.Close()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Replace user descriptions with values from a selected text file.
    ''' </summary>
    Public Shared Sub ImportUserDescriptions(app As IApplication)
        Using log.VerboseCall
            ' Confirm with the user
            Dim warningText As String = ml_string(496, "The user descriptions for the current configuration will be replaced by corresponding entries in the import file and cannot be recovered.")
            Dim questionText As String = ml_string(497, "Are you sure you want to continue?")
            ' Any answer other than Yes ends the import before a file is chosen or any description
            ' changes.
            If CustomMessageBoxController.ShowMessage(app.MainView, String.Concat(warningText, Environment.NewLine, questionText), "", ml_string(498, "Import User Descriptions"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True) <> DialogResult.Yes Then
                Return
            End If

            Dim filter As String = ml_string(494, "Text Files (*.txt)|*.txt")
            filter &= "|"
            filter &= ml_string(495, "All Files (*.*)|*.*")

            Dim initDir As String = AppDatabase.ReadSettingShared(AppSettingsEnum.LastSaveDirectory)
            If Not Directory.Exists(initDir) Then initDir = String.Empty

            Dim dscDict As New Dictionary(Of String, String)
            Dim lines As IEnumerable(Of String) = Nothing
            Using ofd As New OpenFileDialog() With {.Filter = filter, .FilterIndex = 1, .InitialDirectory = initDir}
                If (ofd.ShowDialog(app.MainView) = DialogResult.OK) Then
                    ' ReadLines is lazy. The file is actually read when the loop below enumerates
                    ' it, after the dialog is disposed.
                    lines = File.ReadLines(ofd.FileName)
                End If
            End Using

            If (lines IsNot Nothing) Then
                ' Load the dictionary
                Dim parts() As String
                For Each line As String In lines
                    parts = line.Split(New String() {DSC_NAME_DELIMITER}, StringSplitOptions.None)
                    ' Lines without the delimiter are skipped. A repeated name keeps the value
                    ' from its last line. For example, "Blk1===Main breaker" stores key "Blk1"
                    ' with value "Main breaker". Keys match case-sensitively.
                    If parts.Count > 1 Then dscDict(parts(0)) = parts(1)
                Next
                lines = Nothing
            End If

            ' Update user descriptions
            If (dscDict.Count > 0) Then
                ' All assignments run between these begin and end calls, and views are refreshed
                ' only afterwards.
                app.BeginBatchAssignmentUpdate()

                Dim dsc As String
                For Each blkp In app.BlockList
                    ' Set block user description from file
                    dsc = String.Empty
                    ' A block whose name is absent from the file keeps its current description.
                    If dscDict.TryGetValue(blkp.BlockName, dsc) Then blkp.set_UserDescription(0, dsc)

                    ' Set input user descriptions from file
                    For Each bio In DirectCast(blkp, Block).get_InputList(True)
                        If dscDict.TryGetValue(bio.Name, dsc) Then bio.set_UserDescription(0, dsc)
                    Next

                    ' Set output user descriptions from file
                    For Each bio In DirectCast(blkp, Block).OutputList
                        If dscDict.TryGetValue(bio.Name, dsc) Then bio.set_UserDescription(0, dsc)
                    Next
                Next

                app.EndBatchAssignmentUpdate()
                ' Refreshing after the batch ends lets every view show the imported descriptions.
                app.MainView.UpdateAllViews()
            End If

            dscDict.Clear()
        End Using
    End Sub
End Class
