' Exports an events document (recorded channel data) to a file whose extension picks the format.
' The native binary formats are written by the document itself; the others are plain text, CSV
' using the culture's list separator, or an IEEE COMTRADE set written by
' FileExportEventsDocComtrade. A caller can get a name from GetEventDocumentName's save dialog or
' pass one in. The three-argument overload runs the save inside a modal WaitView, which calls back
' into a private overload that unpacks the document and name, saves, and closes the dialog. The
' shared _owner field carries the dialog owner through to the empty-document message.
Imports System.Data
Imports System.IO
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications.Presenter
Imports System.Text

Public NotInheritable Class FileExport
    ''' <summary>
    ''' Owner for the "no data" message box. Only the three-argument SaveEventDocument sets it, so a
    ''' direct call to the two-argument overload uses whatever owner the last such call left,
    ''' possibly Nothing.
    ''' </summary>
    Private Shared _owner As Form

    ''' <summary>
    ''' Private constructor, so the class is used only through its shared members.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Shows a modal progress dialog and does the save through it. The document and file name
    ''' travel as an object array that the private callback overload of the same name unpacks in the
    ''' same order.
    ''' </summary>
    Public Shared Sub SaveEventDocument(ByVal owner As Form, ByVal eventDoc As IEventsDocument, _
                                        ByVal fileName As String)
        _owner = owner
        Dim args As [Object]() = {eventDoc, fileName}
        ' Using disposes the WaitView after ShowDialog returns, which happens once the callback
        ' invokes the close delegate.
        Using waitView As New WaitView(owner)
            waitView.Initialize(MLString.ml_string(477, "Saving data..."), "*EMPTY*", "*EMPTY*", _
                                False, 100, 1, True, AddressOf SaveEventDocument, args)
            waitView.UseWaitCursor = True
            waitView.ShowDialog(owner)
        End Using
    End Sub

    ''' <summary>
    ''' Dispatches on the lowercased text after the last dot, so "Trip.CSV" gives "csv". A name
    ''' without a dot yields the whole lowercased name as the extension. Any unlisted extension
    ''' matches no case, so nothing is written and no message is shown.
    ''' </summary>
    Public Shared Sub SaveEventDocument(ByVal eventDoc As IEventsDocument, ByVal fileName As String)
        If (eventDoc.GetChannelCount() > 0) Then
            Dim ext As String = fileName.Substring(fileName.LastIndexOf("."c) + 1).ToLower()

            Select Case ext
                Case "dlg", "evt", "sse"
                    eventDoc.SaveAs(fileName)
                Case "txt"
                    SaveTextFile(fileName, eventDoc)
                Case "csv"
                    SaveCsvFile(fileName, eventDoc)
                Case "cfg"
                    ' Remove strips the dot plus three characters, so "Fault1.cfg" becomes
                    ' "Fault1" and the COMTRADE writer receives the base name.
                    SaveComtradeEventFiles(fileName.Remove(fileName.LastIndexOf("."c), 4), eventDoc)
            End Select
        Else
            ' A document with zero channels is never written; the user is told instead, and the
            ' message box uses the owner stored in _owner.
            CustomMessageBoxController.ShowMessage(_owner, MLString.ml_string(478, "The EventsDocument does not contain any data."), _
                                                   "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, _
                                                   MessageBoxIcon.Asterisk, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Asks for a target name, then saves through the progress dialog. It returns the chosen name,
    ''' or an empty string when the dialog was cancelled, in which case nothing is saved.
    ''' </summary>
    Public Shared Function SaveEventDocument(ByVal owner As Form, ByVal eventDoc As IEventsDocument) As String
        Dim fileName As String = GetEventDocumentName(owner, eventDoc.EventType)

        If fileName <> String.Empty Then
            SaveEventDocument(owner, eventDoc, fileName)
        End If

        Return fileName
    End Function

    ''' <summary>
    ''' Builds a save-dialog filter whose first entry is the native binary format for the event
    ''' type, followed by text, CSV and, except for SSE plots, COMTRADE. The dialog starts in the
    ''' stored event file folder. Returns String.Empty unless the user confirms with OK.
    ''' </summary>
    Public Shared Function GetEventDocumentName(ByVal owner As Form, ByVal eventType As EventType) As String
        Dim bdtFilter As String 'filter for a single Binary Data type 
        Dim cosFilter As String = MLString.ml_string(483, "IEEE COMTRADE (*.cfg)|*.cfg")
        Dim textFilter As String = MLString.ml_string(489, "Text Files(*.txt)|*.txt")
        Dim csvFilter As String = MLString.ml_string(485, "CSV Files (*.csv)|*.csv")

        Dim fileName As String
        Dim filterIndex As String
        Dim args As FileUtils.FileDialogArguments

        Select Case eventType
            Case EventType.DataLogger
                bdtFilter = MLString.ml_string(490, "Data Logger Files (*.dlg)|*.dlg")
            Case EventType.EventRecorder
                bdtFilter = MLString.ml_string(493, "Event Recorder Files (*.evt)|*.evt")
            Case EventType.SSE
                bdtFilter = MLString.ml_string(492, "SSE Plot Files (*.sse)|*.sse")
                ' Clearing cosFilter keeps the COMTRADE entry out of the filter for SSE plots,
                ' because of the IsNullOrEmpty check below.
                cosFilter = String.Empty
            Case Else
                bdtFilter = String.Empty
        End Select

        fileName = String.Empty
        filterIndex = String.Format("{0}|{1}|{2}", bdtFilter, textFilter, csvFilter)

        If Not [String].IsNullOrEmpty(cosFilter) Then
            filterIndex += "|"
            filterIndex += cosFilter
        End If

        args = New FileUtils.FileDialogArguments() With _
               {.InitialDirectory = AppDatabase.ReadSettingShared(AppSettingsEnum.EventFilePath), _
                .Filter = filterIndex}

        If FileUtils.ShowSaveFileDialog(args) = DialogResult.OK Then
            fileName = args.FileName
        End If

        Return fileName
    End Function

    ''' <summary>
    ''' Writes a header line of the column objects' text, then one line per row, separating fields
    ''' with the current culture's list separator (for example "," or ";"). DBNull cells become
    ''' empty fields, and an existing file is overwritten.
    ''' </summary>
    Public Shared Sub SaveCsvFile(ByVal fileName As String, ByVal table As DataTable)
        Dim colSep As String = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Using file As New StreamWriter(fileName, False)
            Dim colCount As Integer = table.Columns.Count

            For i As Integer = 0 To colCount - 1
                file.Write(table.Columns(i))
                ' The separator goes only between fields, so a three-column line reads "a,b,c"
                ' with no trailing separator.
                If (i < colCount - 1) Then
                    file.Write(colSep)
                End If
            Next
            file.Write(file.NewLine)

            For Each row As DataRow In table.Rows()
                For i As Integer = 0 To colCount - 1
                    If Not Convert.IsDBNull(row(i)) Then
                        file.Write(row(i).ToString())
                    End If

                    If (i < colCount - 1) Then
                        file.Write(colSep)
                    End If
                Next
                file.Write(file.NewLine)
            Next

            file.Close()
        End Using
    End Sub

    ''' <summary>
    ''' In the grid variant each line starts with the row's header cell, so the header line begins
    ''' with a separator to leave that cell empty, e.g. ",Volts,Amps" above "Row1,120,5". Every
    ''' field passes through CsvFileUtils.QuoteField with the separator, and Convert.ToString turns
    ''' a null cell value into empty text.
    ''' </summary>
    Public Shared Sub SaveCsvFile(ByVal fileName As String, ByVal grid As DataGridView)
        Dim colSep As String = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Using file As New StreamWriter(fileName, False)
            Dim colCount As Integer = grid.Columns.Count

            For i As Integer = 0 To colCount - 1
                file.Write(colSep)
                file.Write(CsvFileUtils.QuoteField(grid.Columns.Item(i).HeaderText, colSep))
            Next
            file.Write(file.NewLine)

            For Each row As DataGridViewRow In grid.Rows()
                file.Write(CsvFileUtils.QuoteField(Convert.ToString(row.HeaderCell.Value), colSep))
                For i As Integer = 0 To colCount - 1
                    file.Write(colSep)
                    file.Write(CsvFileUtils.QuoteField(Convert.ToString(row.Cells(i).Value), colSep))
                Next
                file.Write(file.NewLine)
            Next

            file.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Work callback handed to WaitView.Initialize through AddressOf, so its parameters follow that
    ''' delegate. Calling closeFormDelegate after the save is what ends ShowDialog in the public
    ''' overload.
    ''' </summary>
    Private Shared Sub SaveEventDocument(ByVal closeFormDelegate As WaitView.CloseFormDelegate, _
                                         ByVal waitview As IStatusView, ByVal args As Object)
        Dim stateArray As [Object]() = DirectCast(args, [Object]())
        Dim eventDoc As IEventsDocument = DirectCast(stateArray(0), IEventsDocument)
        Dim fileName As String = CStr(stateArray(1))

        SaveEventDocument(eventDoc, fileName)

        closeFormDelegate()
    End Sub

    ''' <summary>
    ''' Writes the text export for the three listed event types; for any other type the file is
    ''' created but left empty. StreamWriter(fileName) overwrites an existing file.
    ''' </summary>
    Private Shared Sub SaveTextFile(ByVal fileName As String, ByVal eventDoc As IEventsDocument)
        Using file As StreamWriter = New StreamWriter(fileName)
            Select Case eventDoc.EventType
                Case EventType.DataLogger
                    SaveEventTextFile(file, eventDoc, "Data Logged", 1)
                Case EventType.EventRecorder
                    SaveEventTextFile(file, eventDoc, "Triggered", 1000)
                Case EventType.SSE
                    SaveSseEventTextFile(file, eventDoc)
            End Select
        End Using
    End Sub

    Private Shared Sub SaveEventTextFile(ByVal file As StreamWriter, ByVal eventDoc As IEventsDocument, _
                                         ByVal title As String, ByVal timeMult As Integer)

        Dim text As String = eventDoc.ExportAsText()
        file.Write(text)
    End Sub

    Private Shared Sub SaveSseEventTextFile(ByVal file As StreamWriter, ByVal eventDoc As IEventsDocument)
        Dim text As String = eventDoc.ExportAsText()
        file.Write(text)
    End Sub

    Private Shared Function GetInputAssignments(ByVal eventDoc As EventsDocument, ByVal separator As String) As String
        Dim strBld As New StringBuilder()
        Dim channelData As ChannelData

        For i As Integer = 0 To eventDoc.GetChannelCount() - 1
            channelData = eventDoc.GetChannelData(i)
            strBld.Append(channelData.Name & ":  Block=" & channelData.AssignedBlockName & " Output=" _
                          & channelData.AssignedOutputName & separator)
        Next

        Return strBld.ToString()
    End Function

    ''' <summary>
    ''' Emits one line per sample index, with the count taken from channel 0, so every channel needs
    ''' at least that many samples. Each line is every channel's value plus a separator, followed by
    ''' the elapsed time, index × sample interval. Data Logger times are in seconds and the rest in
    ''' milliseconds, matching the CSV header units. With a 0.5 s interval, sample 4 is written as 2
    ''' for a Data Logger and 2000 for an Event Recorder.
    ''' </summary>
    Private Shared Sub WriteEventFileData(ByVal eventDoc As IEventsDocument, ByVal file As StreamWriter, ByVal separator As String)
        Dim line As String
        Dim sampleCount As Integer

        sampleCount = eventDoc.GetChannelData(0).Data.Count()
        For i As Integer = 0 To sampleCount - 1
            line = GetChannelValues(eventDoc, separator, i)
            If eventDoc.EventType = EventType.DataLogger Then
                file.WriteLine(String.Format("{0}{1}", line, i * eventDoc.SampleRate.TotalSeconds))
            Else
                file.WriteLine(String.Format("{0}{1}", line, i * eventDoc.SampleRate.TotalMilliseconds))
            End If
        Next
    End Sub

    ''' <summary>
    ''' SSE lines have no time column, so the trailing separator that GetChannelValues leaves is
    ''' trimmed off.
    ''' </summary>
    Private Shared Sub WriteSseFileData(ByVal eventDoc As IEventsDocument, ByVal file As StreamWriter, ByVal separator As String)
        Dim line As String
        Dim sampleCount As Integer
        Dim separatorChar As Char() = separator.ToCharArray()

        sampleCount = eventDoc.GetChannelData(0).Data.Count()
        For i As Integer = 0 To sampleCount - 1
            line = GetChannelValues(eventDoc, separator, i)
            file.WriteLine(line.TrimEnd(separatorChar))
        Next
    End Sub

    ''' <summary>
    ''' Writes the document's DataProperties line, then a header row of channel names, then the
    ''' sample rows. Data Logger and Event Recorder add a final "TIMESTAMP (seconds)" or "TIMESTAMP
    ''' (msec)" column that lines up with the time WriteEventFileData appends. SSE has no time
    ''' column, and any other event type gets only the DataProperties line.
    ''' </summary>
    Private Shared Sub SaveCsvFile(ByVal fileName As String, ByVal eventDoc As IEventsDocument)
        Dim colSep As String = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Using file As New StreamWriter(fileName)
            file.WriteLine(eventDoc.DataProperties)
            Select Case eventDoc.EventType
                Case EventType.DataLogger, EventType.EventRecorder
                    Dim timestampTitle As String = MLString.ml_string(480, "TIMESTAMP")
                    Dim msecs As String = MLString.ml_string(481, "msec")
                    If eventDoc.EventType = EventType.DataLogger Then
                        msecs = MLString.ml_string(482, "seconds")
                    End If
                    file.WriteLine(String.Format("{0}{1}{2} ({3})", GetChannelNames(eventDoc, colSep), colSep, _
                                                  timestampTitle, msecs))
                    WriteEventFileData(eventDoc, file, colSep)
                Case EventType.SSE
                    file.WriteLine(GetChannelNames(eventDoc, colSep))
                    WriteSseFileData(eventDoc, file, colSep)
            End Select

        End Using
    End Sub

    Private Shared Sub SaveComtradeEventFiles(ByVal fileName As String, ByVal eventDoc As IEventsDocument)
        FileExportEventsDocComtrade.Save(fileName, eventDoc)
    End Sub

    ''' <summary>
    ''' Joins the channel names with the separator and drops the trailing one, e.g. "Va,Vb,Vc", so
    ''' the header matches the value columns one to one.
    ''' </summary>
    Private Shared Function GetChannelNames(ByVal eventDoc As IEventsDocument, ByVal separator As String) As String
        Dim strBld As New StringBuilder()
        Dim channelData As ChannelData

        For i As Integer = 0 To eventDoc.GetChannelCount() - 1
            channelData = eventDoc.GetChannelData(i)
            strBld.Append(channelData.Name() & separator)
        Next

        Return strBld.ToString().TrimEnd(separator.ToCharArray())
    End Function

    ''' <summary>
    ''' Returns one sample across all channels, each value followed by the separator, e.g.
    ''' "1.5,2.25," for two channels. Callers either append a timestamp after the last separator or
    ''' trim it off.
    ''' </summary>
    Private Shared Function GetChannelValues(ByVal eventDoc As IEventsDocument, ByVal separator As String, _
                                             ByVal sampleIndex As Integer) As String
        Dim strBld As New StringBuilder()
        Dim channelData As ChannelData

        For i As Integer = 0 To eventDoc.GetChannelCount() - 1
            channelData = eventDoc.GetChannelData(i)
            strBld.Append(String.Format("{0}{1}", channelData.Data(sampleIndex).ToString(), separator))
        Next

        Return strBld.ToString()
    End Function
End Class

''' <summary>
''' Writes a COMTRADE set in three steps: header, configuration, then data.
''' </summary>
Public NotInheritable Class FileExportEventsDocComtrade
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The data step needs the Config returned by the configuration step, so a failed configuration
    ''' (Nothing) skips the data file after the header is already written.
    ''' </summary>
    Public Shared Sub Save(ByVal fileName As String, ByVal eventDoc As Basler.BESTCOMSPro.ccTool.App.IEventsDocument)
        ' Holds one unit string per channel, indexed the same way as the channels in
        ' GetConfigChannel.
        Dim units(eventDoc.GetChannelCount - 1) As String
        Dim headerData As New Dictionary(Of String, String)
        headerData.Add("Software", ":BESTCOMSPro")
        headerData.Add("ControllerID", ": " & eventDoc.ControllerID)
        headerData.Add("Block", vbTab & ": " & eventDoc.EventBlock)
        headerData.Add("Created", vbTab & ": " & Date.Now.ToString())

        SaveComtradeHdrFile(fileName, headerData)
        Dim config As ComTradeFile.Config
        config = SaveComtradeCfgFile(fileName, eventDoc, units)
        If config Is Nothing Then
            Return
        End If
        SaveComtradeDataFile(fileName, config, eventDoc)
    End Sub

    Private Shared Sub SaveComtradeHdrFile(ByVal fname As String, ByVal data As Dictionary(Of String, String))
        ComTradeFile.Header.Save(fname, data)
    End Sub

    ''' <summary>
    ''' Builds a config channel for each document channel, leaving out any that failed, and takes
    ''' the point count from the first channel kept. The sample interval in seconds and that count
    ''' feed the timestamp factor. Any exception is logged and Nothing is returned, which stops Save
    ''' before the data file.
    ''' </summary>
    Private Shared Function SaveComtradeCfgFile(ByVal fileName As String, ByVal eventDoc As IEventsDocument, _
                                                ByVal units As String()) As ComTradeFile.Config
        Try
            Dim channels As List(Of ComTradeFile.ConfigChannel) = New List(Of ComTradeFile.ConfigChannel)()
            Dim pointCnt As Integer = 0

            For i As Integer = 0 To eventDoc.GetChannelCount() - 1
                Dim aChannel As ComTradeFile.ConfigChannel = GetConfigChannel(i, eventDoc, units)

                If aChannel IsNot Nothing Then
                    channels.Add(aChannel)
                    If pointCnt = 0 Then
                        pointCnt = aChannel.PointCount
                    End If
                End If
            Next

            Dim config As New ComTradeFile.Config()

            config.ControllerName = eventDoc.ControllerID
            ' The configuration is dated with the time of export.
            config.DataDate = Date.Now
            config.PointCount = pointCnt
            config.SampleRateSec = CSng(eventDoc.SampleRate.TotalSeconds)
            config.TimeStampFactor = ComTradeFile.Config.CalcTimeStampFactor(config.SampleRateSec, config.PointCount)

            With config
                .Save(fileName, channels)
                Return config
            End With

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, False)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Names the channel after its assigned output when one is set, otherwise after the channel
    ''' itself. Min and max drive the multiplier. On an exception the error is logged and Nothing is
    ''' returned, so the caller leaves the channel out.
    ''' </summary>
    Private Shared Function GetConfigChannel(ByVal i As Integer, ByVal eventDoc As IEventsDocument, ByVal units As String()) As ComTradeFile.ConfigChannel
        Try
            Dim aChannel As New ComTradeFile.ConfigChannel()

            With aChannel
                Dim channelData As ChannelData = eventDoc.GetChannelData(i)
                .MinValue = channelData.MinValue
                .MaxValue = channelData.MaxValue
                If Not String.IsNullOrEmpty(channelData.AssignedOutputName) Then
                    .Name = channelData.AssignedOutputName
                Else
                    .Name = channelData.Name
                End If
                .Multiplier = ComTradeFile.ConfigChannel.CalcMultipler(.MinValue, .MaxValue)
                .PointCount = channelData.Data.Count()
                .Units = units(i)
            End With

            Return aChannel
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        Return Nothing
    End Function

    Private Shared Sub SaveComtradeDataFile(ByVal fileName As String, ByVal cfg As ComTradeFile.Config, ByVal eventDoc As IEventsDocument)
        ComTradeFile.Data.Save(fileName, eventDoc, AddressOf GetComTradeChannelData, cfg)
    End Sub

    ''' <summary>
    ''' Per-value callback for ComTradeFile.Data.Save: userObj is the events document passed there,
    ''' chl the channel and i the sample index. For a channel with 100 samples, i = 100 sets eod and
    ''' still returns True, leaving data unchanged. False is returned only after a logged exception.
    ''' </summary>
    Private Shared Function GetComTradeChannelData(ByVal chl As Integer, ByVal i As Integer, ByRef data As Double, _
                                                ByRef eod As Boolean, ByVal userObj As Object) As Boolean
        Try
            Dim channelData As ChannelData = DirectCast(userObj, IEventsDocument).GetChannelData(chl)
            If i > channelData.Data.Count() - 1 Then
                eod = True
                Return True
            End If
            data = channelData.Data(i)
            Return True
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, False)
        End Try
        Return False
    End Function
End Class
