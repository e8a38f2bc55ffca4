' Reads and writes one block event in two forms: a tab-delimited plot text file and a binary
' archive. The channel lists and header values it fills live in the base event. OpenTextFile scans
' the file line by line and passes each section to a parser: ParseHeader for the block, time and
' controller lines, ParseInputAssignments for the inputs, and ParseDataHeader then ParseDataValues
' once the data marker appears. The parsers share LineCounter and ErrorString, so a failure can
' name the line. SaveTextFile writes the same sections in the order the reader looks for them, and
' Serialize stores or restores the fields in one fixed order.
Imports System.Globalization
Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Friend Class SEBlockEvent
    Inherits BaseEvent

#Region " Class Constructor(s) "

    ''' <summary>
    ''' Eight colors, which ParseDataHeader picks by channel position modulo 8, so a ninth channel
    ''' gets Teal again.
    ''' </summary>
    Public Sub New()

        ''Setup the colors used for event channel display.
        channelColors = New Drawing.Color() _
            {Color.Teal, _
             Color.Red, _
             Color.Green, _
             Color.Blue, _
             Color.Yellow, _
             Color.Magenta, _
             Color.Cyan, _
             Color.OrangeRed}

    End Sub

#End Region

#Region " Class Properties "

    Public Overrides ReadOnly Property EventProperties() As String
        Get
            ' The text is rebuilt on every read, so it always shows the current field values.
            Return GetEventProperties()
        End Get
    End Property

#End Region

#Region " Class Overrides "

    ''' <summary>The header string used when writing block assignments in the file</summary>
    Protected Overrides ReadOnly Property BLOCK_ASSIGNMENT_HEADER() As String
        Get
            Return BLOCK_ASSIGNMENT_TAG
        End Get
    End Property

    ''' <summary>The string used to parse the Controller ID from the file</summary>
    Protected Overrides ReadOnly Property CONTROLLERID_HEADER() As String
        Get
            Return CONTROLLERID_TAG
        End Get
    End Property

    ''' <summary>The string used to parse the file header from the file</summary>
    Protected Overrides ReadOnly Property FILE_HEADER() As String
        Get
            Return HEADER_TAG
        End Get
    End Property

    ''' <summary>The header string used when writing input assignments in the file</summary>
    Protected Overrides ReadOnly Property INPUT_ASSIGNMENTS_HEADER() As String
        Get
            Return INPUTS_TAG
        End Get
    End Property

    ''' <summary>The error message to be displayed when the read file is not a valid format</summary>
    Protected Overrides ReadOnly Property INVALID_FILE() As String
        Get
            Return MLString.ml_string(141, "This is not a valid SSE Plot data file!")
        End Get
    End Property

    ''' <summary>
    ''' Used as the caption of the upload-failure message that OpenTextFile shows.
    ''' </summary>
    Protected Overrides ReadOnly Property MESSAGEBOX_CAPTION() As String
        Get
            Return MLString.ml_string(175, "Loading SSE Plot...")
        End Get
    End Property

    ''' <summary>The header string used when writing output assignments in the file</summary>
    Protected Overrides ReadOnly Property OUTPUT_ASSIGNMENT_HEADER() As String
        Get
            Return OUTPUT_ASSIGNMENT_TAG
        End Get
    End Property

    ''' <summary>
    ''' Matches only when the marker starts the line, so a line with leading spaces is not taken as
    ''' the data start.
    ''' </summary>
    Protected Overrides Function IsDataStart(ByVal readStr As String) As Boolean
        Return readStr.StartsWith(DATA_START_TAG)
    End Function

    ''' <summary>
    ''' Returns what ParseDataValues gave for the last data section read. It returns False when no
    ''' data section is reached, its column line is rejected, or the user stops at the prompt.
    ''' </summary>
    Protected Friend Overrides Function OpenTextFile(ByVal fileNameAndPath As String) As Boolean

        Using log.VerboseCall

            ''Clear List
            Clear()

            Using reader As New StreamReader(fileNameAndPath)
                ' These flags mean "section not yet parsed". Each turns False after its section
                ' parses, so that section is not tried again on later lines.
                Dim isHeaderAssignmentValid As Boolean = True
                Dim isInputAssignmentValid As Boolean = True
                Dim isDataValid As Boolean

                ''Default to the first line for error messaging purposes
                LineCounter = 1

                ''Skip ahead to the header line info and parse
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing

                    If Not String.IsNullOrWhiteSpace(line) Then
                        If IsDataStart(line) Then
                            ' The data marker was reached before a header parsed. The user may
                            ' stop here, which leaves isDataValid False, or go on without times.
                            If isHeaderAssignmentValid Then
                                Dim choice As Windows.Forms.DialogResult = CustomMessageBoxController.ShowMessage( _
                                    String.Format("{0}{2}{2}{1}", INVALID_FILE, CONTINUE_READING, Environment.NewLine), _
                                    "", _
                                    "BESTCOMS™Pro Message", _
                                    Windows.Forms.MessageBoxButtons.YesNo, _
                                    Windows.Forms.MessageBoxIcon.Question, _
                                    False, _
                                    True)
                                If choice = Windows.Forms.DialogResult.No Then
                                    Exit While
                                End If
                                ' ParseHeader can set StartTime before a later step of the header
                                ' fails, so both times are cleared when reading goes on without a
                                ' valid header.
                                StartTime = DateTime.MinValue
                                EndTime = DateTime.MinValue
                            End If
                            ' ParseDataHeader consumes the column-name line from the shared
                            ' reader. ParseDataValues then consumes rows up to the first blank
                            ' line, so those lines never reach this loop.
                            If ParseDataHeader(reader, line) Then
                                isDataValid = ParseDataValues(reader)
                            End If
                        End If

                        ' Header and input sections may come in either order. Each one is tried on
                        ' every nonblank line until it succeeds.
                        If isHeaderAssignmentValid AndAlso IsHeaderStart(line) Then
                            isHeaderAssignmentValid = Not ParseHeader(reader, line)
                        End If
                        If isInputAssignmentValid AndAlso IsAssignmentsStart(line) Then
                            isInputAssignmentValid = Not ParseInputAssignments(reader)
                        End If
                    End If

                    ' This counts lines read by the loop itself. The parse methods advance
                    ' LineCounter for the lines they consume, so error messages keep the file's
                    ' line number.
                    line = reader.ReadLine()
                    LineCounter += 1
                End While

                ' The message appears only when no valid data was read and a parser left an error
                ' text.
                If Not isDataValid AndAlso Not String.IsNullOrWhiteSpace(ErrorString) Then
                    CustomMessageBoxController.ShowMessage( _
                        String.Format("{0}{2}{2}{1}", UPLOAD_FAILED, ErrorString, Environment.NewLine), _
                        "", _
                        MESSAGEBOX_CAPTION, _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation, _
                        False, _
                        True)
                End If

                Return isDataValid
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Valid only when the line after the marker starts with FREQUENCY. The firstLine argument is
    ''' not used. For example, the fields FREQUENCY, GAIN, PHASE, AMPLITUDE, PHASE become channels
    ''' FREQUENCY, AMPLITUDE1, PHASE1, AMPLITUDE2, PHASE2.
    ''' </summary>
    Protected Overrides Function ParseDataHeader(ByVal reader As System.IO.StreamReader, ByVal firstLine As String) As Boolean

        Using log.VerboseCall

            Dim isValid As Boolean = False

            ''Get the next line with the type info
            Dim line As String = reader.ReadLine
            ''increment the line counter
            LineCounter += 1
            ''Setup the channel lists
            If Not String.IsNullOrWhiteSpace(line) AndAlso line.StartsWith(FREQUENCY_TAG) Then
                ' Blank fields are dropped. The double tabs that SaveTextFile puts between names
                ' therefore add no channels.
                Dim lineSplit() As String = line.Split(New Char() {ControlChars.Tab})

                ''set counter for phase
                Dim channel_Index As Integer = 1
                ''All data is in columns deliminated by tabs with the first row being the ID line
                For Each word As String In lineSplit.Where(Function(w) Not String.IsNullOrWhiteSpace(w)).Select(Function(w) w)
                    ''setup a list of channels by parsing the header line for specific strings
                    Dim channel As New SSEEventChannel() With {.Color = channelColors(ChannelCount Mod 8)}
                    ' The count rises after the color is chosen, so the color index is the number
                    ' of channels counted before this one.
                    ChannelCount += 1

                    ' Gain and amplitude columns both get the AMPLITUDE name with the current pair
                    ' number. Only a PHASE column moves on to the next pair.
                    If (word.StartsWith("AMPLITUDE") OrElse word.StartsWith("GAIN")) Then
                        channel.SetChannelName("AMPLITUDE" & channel_Index)
                    ElseIf word.StartsWith("PHASE") Then
                        channel.SetChannelName("PHASE" & channel_Index)
                        channel_Index += 1
                    ElseIf word.StartsWith(FREQUENCY_TAG) Then
                        channel.SetChannelName(FREQUENCY_TAG)
                    Else
                        ' An unrecognised column still becomes a channel with no name, so channels
                        ' stay aligned with the data columns.
                        channel.SetChannelName(String.Empty)
                    End If

                    EventChannels.Add(channel)
                Next

                If ChannelCount <= 0 Then
                    ErrorString = String.Format(INVALID_LOADFILE, LineCounter)
                    log.Error(ErrorString)
                End If
                isValid = True
            End If

            Return isValid
        End Using
    End Function

    ''' <summary>
    ''' Reads rows until a blank line or the end of the file. A row is parsed in full before any of
    ''' its values are added, so the channels stay the same length.
    ''' </summary>
    Protected Overrides Function ParseDataValues(ByVal reader As System.IO.StreamReader) As Boolean
        Using log.VerboseCall

            ''Get control information from each line
            Dim line As String = reader.ReadLine
            While Not String.IsNullOrWhiteSpace(line)
                ''increment the line counter
                LineCounter += 1
                ''All data is in columns deliminated by tabs
                Dim lineSplit() As String = line.Split(New Char() {ControlChars.Tab})
                ' Only nonblank fields are counted, so the trailing tab SaveTextFile leaves on
                ' each row does not count. Parsing then takes the first ChannelCount fields by
                ' position.
                Dim numberOfLines As Integer = lineSplit.Where(Function(word) Not String.IsNullOrWhiteSpace(word)).Select(Function(word) word).Count
                ' A short row ends the read, and rows already added stay. For example, with five
                ' channels, a row holding four values stops reading at that line.
                If numberOfLines < ChannelCount Then
                    ErrorString = String.Format(INVALID_LOADFILE, LineCounter)
                    log.ErrorFormat("{0}.  found {1} data values.  expected {2}", ErrorString, numberOfLines, ChannelCount)
                    Exit While
                End If

                ' The upper bound is ChannelCount - 1, so the array holds exactly one value per
                ' channel.
                Dim numbers(ChannelCount - 1) As Single
                For i As Integer = 0 To ChannelCount - 1
                    ' Commas become the invariant decimal point, so "1,5" reads as 1.5.
                    ' NumberStyles.Float accepts the exponent form that SaveTextFile writes.
                    ' A value that fails ends the read before any of the row's values are added.
                    If Not Single.TryParse(lineSplit(i).Replace(",", CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator), System.Globalization.NumberStyles.Float, CultureInfo.InvariantCulture, numbers(i)) Then
                        ErrorString = String.Format(INVALID_LOADFILE, LineCounter)
                        log.ErrorFormat("{0}.  unable to parse {1}", ErrorString, lineSplit(i))
                        Exit While
                    End If
                Next
                For i As Integer = 0 To ChannelCount - 1
                    ' Values are appended by column position, so column i of each row goes to
                    ' channel i.
                    DirectCast(Channels(i), SSEEventChannel).Add(numbers(i))
                Next

                line = reader.ReadLine
            End While

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Reads the line after the header tag, expecting the block name followed by start and end
    ''' times, then the controller ID line right after it. True only when both times and the
    ''' hexadecimal ID parse. The firstLine argument is not used.
    ''' </summary>
    Protected Overrides Function ParseHeader(ByVal reader As StreamReader, ByVal firstLine As String) As Boolean
        Using log.VerboseCall

            Dim isValid As Boolean = False

            Dim line As String = reader.ReadLine
            If Not String.IsNullOrWhiteSpace(line) AndAlso line.StartsWith(BLOCK_HEADER) Then
                LineCounter += 1
                ' The block name is the text between "Block:" and "Start Time:", or up to the end
                ' of the line when there is no start time. "Block: SSE1" then a tab and the times
                ' gives "SSE1" once trimmed.
                Dim beginIndex As Integer = line.IndexOf(BLOCK_HEADER) + BLOCK_HEADER.Length
                Dim endIndex As Integer = line.IndexOf(START_TIME_HEADER)
                If endIndex < 0 Then endIndex = line.Length
                BlockName = line.Substring(beginIndex, endIndex - beginIndex).Trim

                If line.Contains(START_TIME_HEADER) AndAlso line.Contains(END_TIME_HEADER) Then
                    beginIndex = line.IndexOf(START_TIME_HEADER)
                    endIndex = line.IndexOf(END_TIME_HEADER)
                    ' The start text runs from its label to the end of the line, so it also
                    ' contains the end-time text. The end text runs from its own label to the end
                    ' of the line.
                    Dim startTimeStr As String = line.Substring(beginIndex)
                    Dim endTimeStr As String = line.Substring(endIndex)
                    If DateTimeUtils.ParseDateTime(startTimeStr, StartTime) AndAlso _
                       DateTimeUtils.ParseDateTime(endTimeStr, EndTime) Then
                        ''Intentionally Falling through to ensure the times are valid before continuing
                        ''This is needed as data streeams for the type can have an internal call to this than triggere;'
                        ''thus overwriting the time as part of the data stream.  Falling through should prevent this
                        line = reader.ReadLine
                        ' The controller line must come directly after the block line, because
                        ' blank lines are not skipped here.
                        If Not String.IsNullOrWhiteSpace(line) AndAlso line.StartsWith(CONTROLLERID_HEADER) Then
                            LineCounter += 1
                            ' The ID is the text after the first "=", read as hexadecimal. A line
                            ' ending in "=1A2B" gives 6699.
                            Dim IDString As String = line.Split(New Char() {"="c})(1)
                            If UInteger.TryParse(IDString, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, ControllerID) Then
                                isValid = True
                            Else
                                log.WarnFormat("SEBlockEvent.ParseHeader: Unable to parse ControllerID - {0}", IDString)
                            End If
                        End If
                    End If
                End If
            End If

            Return isValid
        End Using
    End Function

    ''' <summary>
    ''' Writes the sections in the order OpenTextFile and the parsers look for them. Times are
    ''' written in local time using the invariant MM/dd/yyyy HH:mm:ss.fff pattern, and the
    ''' controller ID in hexadecimal without padding.
    ''' </summary>
    Protected Friend Overrides Function SaveTextFile(ByVal fileNameAndPath As String) As Boolean
        Using log.VerboseCall
            Dim isValid As Boolean = False

            Using writer As New StreamWriter(fileNameAndPath)
                writer.WriteLine(HEADER_TAG)
                writer.Write(String.Format("{0} {1}", BLOCK_HEADER, BlockName))
                ' The start and end times follow the block name on the same line, each after a
                ' tab, matching the single line that ParseHeader reads.
                writer.Write(String.Format("{0}{1} {2}  ", ControlChars.Tab, START_TIME_HEADER, StartTime.ToLocalTime.ToString("MM/dd/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture())))
                writer.WriteLine(String.Format("{0}{1} {2}  ", ControlChars.Tab, END_TIME_HEADER, EndTime.ToLocalTime.ToString("MM/dd/yyyy HH:mm:ss.fff", CultureInfo.InvariantCulture())))
                writer.WriteLine(String.Format("{0}{1:X}", CONTROLLERID_HEADER, ControllerID))
                writer.WriteLine()

                ''Write the assignments
                writer.WriteLine(INPUTS_TAG)
                For i As Integer = 0 To InputNames.Count - 1
                    ' An input with no assigned block is written as a constant. Its value is in
                    ' hexadecimal, except Radius and Reactance inputs, which are written in
                    ' decimal.
                    If String.IsNullOrWhiteSpace(AssignedBlockNames(i)) Then
                        Dim ioType As IODataType = CType(InputTypes(i), IODataType)
                        Dim numberVal As New NumericValue(InputAssignments(i), ioType)
                        numberVal.Context.DisplayBase = NumberBaseType.HexBase
                        If ioType = IODataType.Radius OrElse ioType = IODataType.Reactance Then
                            numberVal.Context.DisplayBase = NumberBaseType.DecimalBase
                        End If
                        writer.WriteLine(String.Format("{0}:  {1}={2}", InputNames(i), CONSTANT_ASSIGNMENT_HEADER, numberVal.StringValue(CultureInfo.InvariantCulture)))
                    Else
                        ' An assigned input is written as its source block name and output name.
                        writer.WriteLine(String.Format("{0}:  {1}{2} {3}{4}", InputNames(i), BLOCK_ASSIGNMENT_HEADER, AssignedBlockNames(i), OUTPUT_ASSIGNMENT_HEADER, AssignedOutputNames(i)))
                    End If
                Next
                writer.WriteLine()
                writer.WriteLine()

                ''Write out block event data
                writer.WriteLine(DATA_START_TAG)
                ' Each name is followed by a tab, and every name after the first gets an extra tab
                ' before it. The reader drops the resulting empty fields.
                For i As Integer = 0 To Channels.Count - 1
                    writer.Write(String.Format("{0}{1}", Channels(i).ChannelName, ControlChars.Tab))
                    If i > 0 Then
                        writer.Write(ControlChars.Tab)
                    End If
                Next
                writer.WriteLine()
                ' The row count comes from the first channel, so at least one channel must exist.
                ' Each value is written in "e10" exponent form, so 60 becomes "6.0000000000e+001".
                For i As Integer = 0 To Channels(0).ChannelData.Count - 1
                    For Each channel As SSEEventChannel In Channels
                        writer.Write(CDbl(channel.ChannelData(i)).ToString("e10", CultureInfo.InvariantCulture))
                        writer.Write(ControlChars.Tab)
                    Next
                    writer.WriteLine()
                Next

                ' Set only after every section has been written without an exception.
                isValid = True
            End Using

            Return isValid
        End Using
    End Function

    ''' <inheritdoc/>
    Friend Overrides Sub Serialize(ByVal ar As Archive)
        Using log.VerboseCall

            ar.ThrowIfNull("ar")

            ' Version 2 stores times through TimeUtils. Every read below must mirror the order of
            ' the writes, since the archive carries no field names.
            Dim currentVersion As Short = 2
            Dim version As Short = 0

            If ar.IsStoring Then

                ar.Write(currentVersion)

                ar.Write(BlockName)
                ar.Write(ControllerName)
                ar.Write(ControllerID)
                ar.Write(TimeFraction)
                ' Trailing null characters are trimmed both when writing and when reading the file
                ' name.
                ar.Write(FileName.TrimEnd(New Char() {ControlChars.NullChar}))

                InputNames.Serialize(ar)
                InputTypes.Serialize(ar)
                AssignedBlockNames.Serialize(ar)
                AssignedOutputNames.Serialize(ar)
                InputAssignments.Serialize(ar)

                ' On reading, the channel loop uses this count as an index into Channels, so
                ' Channels must already hold that many SSEEventChannel entries.
                ar.Write(ChannelCount)

                ''Write dates as a TimeUtils object
                Dim tu As New TimeUtils
                tu.Time = Me.StartTime
                tu.Serialize(ar)
                tu.Time = Me.EndTime
                tu.Serialize(ar)


                For idx As Integer = 0 To ChannelCount - 1
                    DirectCast(Channels(idx), SSEEventChannel).SerializeChannelData(ar)
                Next

            Else

                ar.Read(version)

                ar.Read(BlockName)
                ar.Read(ControllerName)
                ar.Read(ControllerID)
                ar.Read(TimeFraction)

                Dim str As String = String.Empty
                ar.Read(str)
                FileName = str.TrimEnd(New Char() {ControlChars.NullChar})

                InputNames.Serialize(ar)
                InputTypes.Serialize(ar)
                AssignedBlockNames.Serialize(ar)
                AssignedOutputNames.Serialize(ar)
                InputAssignments.Serialize(ar)

                ar.Read(ChannelCount)

                ''Read times
                If version >= 2 Then
                    Dim tu As New TimeUtils
                    tu.Serialize(ar)
                    Me.StartTime = tu.Time

                    tu.Serialize(ar)
                    Me.EndTime = tu.Time
                Else
                    Dim int As Integer
                    ar.Read(StartTime)
                    ar.Read(int)
                    StartTime = StartTime.AddMilliseconds(int)
                    StartTime = DateTime.SpecifyKind(StartTime, DateTimeKind.Utc)

                    ar.Read(EndTime)
                    ar.Read(int)
                    EndTime = EndTime.AddMilliseconds(int)
                    EndTime = DateTime.SpecifyKind(EndTime, DateTimeKind.Utc)
                End If

                ' Each channel reads its own data in the same order it was written above.
                For idx As Integer = 0 To ChannelCount - 1
                    DirectCast(Channels(idx), SSEEventChannel).SerializeChannelData(ar)
                Next

            End If

        End Using
    End Sub

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Lists the block, the controller and its ID as eight hex digits (6699 shows as 00001A2B), the
    ''' file name and the local start and end times. The base class's input assignment text follows
    ''' after a blank line.
    ''' </summary>
    Private Function GetEventProperties() As String
        Dim propertiesList As New System.Text.StringBuilder
        propertiesList.AppendFormat(MLString.ml_string(131, "Block:  {0}{1}"), Me.BlockName, Environment.NewLine)
        propertiesList.AppendFormat(MLString.ml_string(132, "Controller: {0}   ID: {1:X8}{2}"), Me.ControllerName, Me.ControllerID, Environment.NewLine)
        propertiesList.AppendFormat(MLString.ml_string(133, "Configuration File:   {0}{1}"), Me.FileName, Environment.NewLine)
        propertiesList.AppendFormat(MLString.ml_string(176, "Start Time:  {0}      End Time:   {1}{2}"), Me.StartTime.ToLocalTime.ToString, Me.EndTime.ToLocalTime.ToString, Environment.NewLine)
        propertiesList.AppendLine()
        propertiesList.Append(Me.GetInputAssignmentProperties)

        Return propertiesList.ToString
    End Function

#End Region

#Region " Private/protected Class Variables "

    ' The markers of the text file: a header line, the block and time line, the inputs and the
    ' data columns, the first of which holds the frequencies.
    Private Const HEADER_TAG As String = "[SSE Plot]"
    Private Const BLOCK_HEADER As String = "Block:"
    Private Const START_TIME_HEADER As String = "Start Time:"
    Private Const END_TIME_HEADER As String = "End Time:"
    Private Const INPUTS_TAG As String = "[Inputs]"
    Private Const DATA_START_TAG As String = "[Data]"
    Private Const FREQUENCY_TAG As String = "FREQUENCY"

    ''' <summary>
    ''' Set once in the constructor and read by ParseDataHeader.
    ''' </summary>
    Private ReadOnly channelColors() As Color

    ''' <summary>
    ''' The logger is named after BaseEvent, so entries from this type appear under the base class's
    ''' name.
    ''' </summary>
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger(GetType(BaseEvent).FullName)

#End Region

End Class
