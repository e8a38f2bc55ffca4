Imports System.IO
Imports Basler.TracerX

''' <summary>
''' Shows the program's event log: the log file the loggers write (Logger.DefaultBinaryFile), as it
''' stands when the view opens.
''' </summary>
Friend Class EventLogView
    Inherits Form

    Private ReadOnly _log As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
                                                .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Event Log"
        Controls.Add(_log)
        Dim logFile As String = Logger.DefaultBinaryFile.FullPath
        If File.Exists(logFile) Then
            Using reader As New StreamReader(New FileStream(logFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                _log.Text = reader.ReadToEnd()
            End Using
        End If
    End Sub

End Class
