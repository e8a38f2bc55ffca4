Imports System.Globalization
Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

''' <summary>
''' Saves an Event Document to various Event File Types.
''' </summary>
Public NotInheritable Class EventFileExport

    ''' <summary>
    ''' Set only by the overload that shows the wait dialog. The two-argument overload uses
    ''' whatever owner was stored last, which is Nothing if the dialog overload has never run.
    ''' </summary>
    Private Shared _owner As Windows.Forms.ContainerControl

    Private Sub New()
    End Sub

    Public Shared Sub SaveEventDocument(ByVal owner As Windows.Forms.ContainerControl,
                                        ByVal eventDoc As IEventDocument,
                                        ByVal fileName As String)
        _owner = owner
        ' The order must match the unpacking in the WaitView callback: document first, file
        ' name second.
        Dim args As Object() = {eventDoc, fileName}
        Using waitDialog As New WaitView(owner)
            ' AddressOf resolves to the private callback overload, the one whose signature
            ' fits WaitViewDelegate.
            waitDialog.InitializeStatus(ml_string(148, "Saving data..."),
                                "*EMPTY*", "*EMPTY*", False, 100, 1, True,
                                New WaitView.WaitViewDelegate(AddressOf SaveEventDocument), args)
            waitDialog.UseWaitCursor = True
            ' Blocks until the callback runs the save and invokes the close delegate.
            waitDialog.ShowDialog(owner)
        End Using
    End Sub

    ''' <summary>
    ''' Saves the <paramref name="eventDoc"/> to <paramref name="fileName"/>. Allows export to
    ''' any of the following formats:
    ''' <list type="bullet">
    ''' <item>CSV (*.csv)</item>
    ''' <item>Text (*.txt)</item>
    ''' <item>BESTCOMS Event (*.evt)</item>
    ''' <item>BESTCOMS Data (*.dlg)</item>
    ''' <item>BESTCOMS Sse Plot (*.sse)</item>
    ''' <item>COMTRADE (*.cfg, *.rec, *.dat, *.hdr, *.inf)</item>
    ''' </list>
    ''' If <paramref name="eventDoc"/> does not contain any data, no file will be created.
    ''' </summary>
    ''' <param name="eventDoc">Event data to save</param>
    ''' <param name="fileName">File to save</param>
    ''' <exception cref="System.IO.IOException">
    ''' An I/O error occurs while saving to <paramref name="fileName"/>.
    ''' </exception>
    Public Shared Sub SaveEventDocument(eventDoc As IEventDocument, fileName As String)
        eventDoc.ThrowIfNull("eventDoc")
        ThrowIfNullOrEmpty(fileName, "fileName")

        ' Channels is Nothing when the document holds no event.
        If eventDoc.Channels IsNot Nothing AndAlso eventDoc.Channels.Count > 0 Then
            ' Takes the text after the last dot, lowercased. An extension matching no case
            ' writes nothing and shows no message.
            Select Case fileName.Substring(fileName.LastIndexOf("."c) + 1).ToLower()
                Case "dlg", "evt", "sse"
                    eventDoc.SaveDocument(fileName)
                Case "txt"
                    eventDoc.SaveDocument(fileName)
                Case "csv"
                    SaveCsvFile(fileName, eventDoc)
                Case "cfg"
                    ' ComTrade format saves multiple files, pass name without extension
                    SaveComtradeEventFiles(fileName.Remove(fileName.LastIndexOf("."c), 4), eventDoc)
            End Select
        Else
            CustomMessageBoxController.ShowMessage(_owner,
                                                   ml_string(149, "The EventsDocument does not contain any data."),
                                                   "", "BESTCOMS™Pro Message", MessageBoxButtons.OK,
                                                   MessageBoxIcon.Information, False, True)
        End If
    End Sub

    ''' <summary>Gets a file name and saves the event document to it.</summary>
    ''' <param name="owner">The parent form for any input dialogs</param>
    ''' <param name="eventDoc">The event document to save</param>
    ''' <returns>The file name for the saved event document, or an empty string if the save was canceled</returns>
    Public Shared Function SaveEventDocument(ByVal owner As Windows.Forms.ContainerControl,
                                             ByVal eventDoc As IEventDocument) As String
        eventDoc.ThrowIfNull("eventDoc")

        Dim fileName As String = GetEventDocumentName(owner, eventDoc.EventType)

        ' An empty name means the dialog was canceled, so nothing is saved.
        If fileName <> String.Empty Then
            SaveEventDocument(owner, eventDoc, fileName)
        End If

        Return fileName
    End Function

    ''' <summary>Gets a target file name for an export of the given type</summary>
    ''' <param name="owner">parent window for the file dialog</param>
    ''' <param name="eventType">the event type to export</param>
    ''' <returns>The file name for export, or empty string if the user canceled.</returns>
    Public Shared Function GetEventDocumentName(ByVal owner As Windows.Forms.ContainerControl,
                                                ByVal eventType As IEventDocument.EventDataType) As String
        Dim eventDataFilter As String
        Dim textFilter As String = ml_string(150, "IEEE COMTRADE (*.cfg)|*.cfg")
        Dim extType As String = ml_string(151, "Text Files(*.txt)|*.txt")
        Dim extExcel As String = ml_string(152, "CSV Files (*.csv)|*.csv")
        Dim targetFile As String = String.Empty

        Select Case eventType
            Case IEventDocument.EventDataType.DataLogger
                eventDataFilter = ml_string(153, "Data Logger Files (*.dlg)|*.dlg")
            Case IEventDocument.EventDataType.EventRecorder
                eventDataFilter = ml_string(154, "Event Recorder Files (*.evt)|*.evt")
            Case IEventDocument.EventDataType.SSEBlockEvent
                eventDataFilter = ml_string(155, "SSE Plot Files (*.sse)|*.sse")
                ' SSE plots offer no COMTRADE option.
                textFilter = String.Empty
            Case Else
                eventDataFilter = String.Empty
        End Select

        ' Filter order is native type, text, CSV, then COMTRADE when offered.
        Dim filterString As String = $"{eventDataFilter}|{extType}|{extExcel}"
        If Not String.IsNullOrEmpty(textFilter) Then
            filterString &= "|" & textFilter
        End If

        Dim dialogEvent As New FileUtils.FileDialogArguments() _
                With {.InitialDirectory = UserSettings.Get().Core.EventFilePath,
                      .Filter = filterString}

        If FileUtils.ShowSaveFileDialog(dialogEvent) = DialogResult.OK Then
            targetFile = dialogEvent.FileName
        End If

        Return targetFile

    End Function


    Public Shared Sub SaveCsvFile(ByVal fileName As String, ByVal table As DataTable)
        ThrowIfNullOrEmpty(fileName, "fileName")
        table.ThrowIfNull("table")

        ' Follows the current culture, for example "," in en-US and ";" in many European
        ' cultures, so readers must use the same culture.
        Dim numberSeparator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Using writer As New StreamWriter(fileName, False)

            For i As Integer = 0 To table.Columns.Count - 1
                writer.Write(table.Columns(i))
                If i < (table.Columns.Count - 1) Then
                    writer.Write(numberSeparator)
                End If
            Next
            writer.Write(writer.NewLine)

            For Each row As DataRow In table.Rows
                For i As Integer = 0 To table.Columns.Count - 1
                    ' A DBNull cell becomes an empty field. The separator is still written so
                    ' columns stay aligned.
                    If (Not Convert.IsDBNull(row(i))) Then
                        writer.Write(row(i).ToString())
                    End If

                    If (i < (table.Columns.Count - 1)) Then
                        writer.Write(numberSeparator)
                    End If
                Next
                writer.Write(writer.NewLine)
            Next

            writer.Close()
        End Using

    End Sub

    Public Shared Sub SaveCsvFile(ByVal fileName As String, ByVal grid As DataGridView)
        ThrowIfNullOrEmpty(fileName, "fileName")
        grid.ThrowIfNull("grid")

        Dim numberSeparator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Using writer As New StreamWriter(fileName, False)

            Dim colCount = grid.Columns.Count

            ' Each header begins with a separator, leaving the first cell empty above the
            ' row-header column.
            For i As Integer = 0 To colCount - 1
                writer.Write(numberSeparator)
                writer.Write(grid.Columns(i).HeaderText)
            Next
            writer.Write(writer.NewLine)

            For Each sampleRow As DataGridViewRow In grid.Rows
                ' The row header fills the first column, matching the empty cell at the start
                ' of the header line.
                writer.Write(sampleRow.HeaderCell.Value)

                For i As Integer = 0 To colCount - 1
                    writer.Write(numberSeparator)
                    writer.Write(sampleRow.Cells(i).Value)
                Next
                writer.Write(writer.NewLine)

            Next

            writer.Close()
        End Using

    End Sub

    ''' <summary>
    ''' The call back, called from WaitView.Show
    ''' </summary>
    Private Shared Sub SaveEventDocument(ByVal closeFormDelegate As WaitView.CloseFormDelegate,
                                         ByVal statusView As IStatusView, ByVal args As Object)
        ' Unpacks the array built in the dialog overload, in the same order.
        Dim inArgs As Object() = CType(args, Object())
        Dim eventDoc As IEventDocument = CType(inArgs(0), IEventDocument)
        Dim fileName As String = CType(inArgs(1), String)

        SaveEventDocument(eventDoc, fileName)
        ' Closing the wait dialog lets ShowDialog return to the caller.
        closeFormDelegate.Invoke()
    End Sub

    ''' <summary>
    ''' There is a difference between how the channel values and sample time 
    ''' are saved between the Event Recorder and the DataLogger
    ''' </summary>
    Private Shared Sub WriteEventFileData(ByVal eventDoc As IEventDocument,
                                          ByVal writer As StreamWriter,
                                          ByVal separator As String)
        ' channelCount holds the last sample index of the first channel. All channels are
        ' assumed to have as many samples as that one.
        Dim channelCount = eventDoc.Channels(0).ChannelData.Count - 1

        For sampleTime As Integer = 0 To channelCount

            'Serialize the channel values into the formatted string
            Dim line As String = GetChannelValues(eventDoc, separator, sampleTime)

            ' Add the time
            If eventDoc.EventType = IEventDocument.EventDataType.DataLogger Then
                ' The line already ends with a separator, so the time becomes the last column.
                ' For example, sample 3 at a 5 s rate writes 15. The tint multiplier is not
                ' applied.
                writer.WriteLine($"{line}{sampleTime * eventDoc.SampleRate.TotalSeconds}")
            Else
                ' For example, sample 3 at a 2 ms rate writes 6.
                writer.WriteLine($"{line}{sampleTime * eventDoc.SampleRate.TotalMilliseconds}")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the channel values of each sample without a time column.
    ''' </summary>
    Private Shared Sub WriteSseFileData(ByVal eventDoc As IEventDocument,
                                          ByVal writer As StreamWriter,
                                          ByVal separator As String)
        Dim channelCount = eventDoc.Channels(0).ChannelData.Count - 1

        For sampleTime As Integer = 0 To channelCount

            'Serialize the channel values into the formatted string
            Dim line As String = GetChannelValues(eventDoc, separator, sampleTime)

            ' SSE rows have no time column, so the trailing separator is removed instead.
            writer.WriteLine($"{line.TrimEnd(separator.ToCharArray)}")
        Next
    End Sub

    Private Shared Sub SaveCsvFile(ByVal fileName As String, ByVal eventDoc As IEventDocument)
        Dim numberSeparator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Try
            Using writer As New StreamWriter(fileName)

                Dim line As String = eventDoc.EventProperties

                ' The event properties text comes first, above the column header line.
                writer.WriteLine(line)

                ' Serialize the Channel Names into the formatted string

                Select Case eventDoc.EventType
                    Case IEventDocument.EventDataType.DataLogger,
                         IEventDocument.EventDataType.EventRecorder

                        Dim timeBase As String = "msec"
                        If eventDoc.EventType = IEventDocument.EventDataType.DataLogger Then timeBase = "seconds"

                        ' The last header names the time column that WriteEventFileData
                        ' appends to every row.
                        writer.WriteLine($"{GetChannelNames(eventDoc, numberSeparator)}{numberSeparator}{"TIMESTAMP"} ({timeBase})")
                        WriteEventFileData(eventDoc, writer, numberSeparator)

                    Case IEventDocument.EventDataType.SSEBlockEvent
                        writer.WriteLine($"{GetChannelNames(eventDoc, numberSeparator)}")
                        WriteSseFileData(eventDoc, writer, numberSeparator)

                End Select

            End Using
        Catch e As IOException
            Dim caption As String = "Unable to save file"
            CustomMessageBoxController.ShowMessage("Could not save the file due to the following error:",
                                                   e.Message, caption, MessageBoxButtons.OK,
                                                   MessageBoxIcon.Error, True, True)
        End Try

    End Sub


    Private Shared Sub SaveComtradeEventFiles(ByVal fileName As String, ByVal eventDoc As IEventDocument)
        EventFileExportComtrade.Save(fileName, eventDoc)
    End Sub

    Private Shared Function GetChannelNames(ByVal eventDoc As IEventDocument,
                                            ByVal separator As String) As String
        Dim str As New Text.StringBuilder
        Dim channelCount As Integer = eventDoc.Channels.Count - 1

        For counter As Integer = 0 To channelCount
            Dim channel As IEventChannel = eventDoc.Channels(counter)

            'Serialize the Channel Names into the formatted string
            str.Append(channel.ChannelName & separator)
        Next

        ' TrimEnd removes every trailing character that occurs in the separator, not just one
        ' separator.
        Return str.ToString().TrimEnd(separator.ToCharArray)

    End Function

    Private Shared Function GetChannelValues(ByVal eventDoc As IEventDocument,
                                             ByVal separator As String,
                                             ByVal sampleIndex As Integer) As String
        Dim str As New Text.StringBuilder

        ' GetChannelCount returns 0 when there are no channels, which gives an empty string.
        For counter As Integer = 0 To eventDoc.GetChannelCount() - 1
            Dim channel As IEventChannel = eventDoc.Channels(counter)

            'Serialize the channel values into the formatted string
            str.Append($"{channel.ChannelData(sampleIndex).ToString()}{separator}")
        Next

        ' The result ends with a separator. Callers either append the time value or trim it.
        Return str.ToString()
    End Function
End Class
