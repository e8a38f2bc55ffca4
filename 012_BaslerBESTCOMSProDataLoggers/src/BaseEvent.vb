' Holds one recorded data logger event (block and controller header fields, per-input assignment
' lists and a list of sample channels) and loads or writes it as a tab-separated text file, while
' subclasses supply the header marker text and binary serialization. OpenTextFile scans the file
' line by line and hands the shared StreamReader to ParseHeader, ParseInputAssignments and
' ParseDataHeader, each of which reads further lines itself. ParseDataValues then creates the
' channels and fills them row by row. LineCounter and ErrorString are shared across these steps so
' any step can report the line it failed on, and SetChannelNames runs last so channel labels can
' come from the parsed assignments. SaveTextFile writes the same layout back: a header line, a
' ControllerID line, the assignment block, three data-header lines and one row per sample.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Globalization
Imports System.Drawing
Imports System.Windows.Forms
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Subclasses must supply FILE_HEADER and Serialize, and can override the assignment markers, the
''' caption, INVALID_FILE and every parse step.
''' </summary>
Friend MustInherit Class BaseEvent : Implements IEvent


#Region "Data Members"

    ' This is as big as (bigger than) any event log text file can be and be opened in Excel.
    Protected Const MAX_SAMPLES As Integer = 1048576 ' 2^20 (1024 X 1024)

    ''' <summary>
    ''' ParseDataValues picks channelColors(i Mod 8) for channel number i counted from 1. So the
    ''' first channel is green, the seventh teal, the eighth red, and the ninth wraps back to green.
    ''' </summary>
    Protected ReadOnly channelColors As Color() = {Color.Red, Color.Green, Color.Blue, Color.Yellow, Color.Magenta, Color.Cyan, Color.OrangeRed, Color.Teal}

    ''' <summary>
    ''' Used by the VerboseCall scopes that wrap the load, save and header-parsing methods.
    ''' </summary>
    Protected log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.BaseEvent")

    Protected Const MAGNITUDE_HEADER As String = "Magnitude"
    Protected Const TIME_HEADER As String = "Time"
    Protected Const DATE_HEADER As String = "Date"

    ''' <summary>
    ''' A line containing this text is read as a constant assignment. ParseInputAssignments checks
    ''' for it before it tries the block/output form.
    ''' </summary>
    Protected Const CONSTANT_ASSIGNMENT_HEADER As String = "constant="

    ''' <summary>
    ''' Caption for every message box shown during a load. Subclasses can override it.
    ''' </summary>
    Protected Overridable ReadOnly Property MESSAGEBOX_CAPTION As String
        Get
            Return "BESTCOMS™Pro Message"
        End Get
    End Property

#End Region

#Region "String Constants"

    ' Some constants to use in the file save/load.
    Protected Const INPUT_ASSIGNMENTS_TAG As String = "Input Assignments"
    ''' <summary>
    ''' SaveTextFile writes INPUT_ASSIGNMENTS_TAG and the literal "block="/"output=" texts directly.
    ''' Parsing instead looks for the overridable *_HEADER properties below, which return these tags
    ''' by default.
    ''' </summary>
    Protected Const BLOCK_ASSIGNMENT_TAG As String = "block"
    Protected Const OUTPUT_ASSIGNMENT_TAG As String = "output"
    Protected Const CONTROLLERID_TAG As String = "ControllerID="
    Protected Const TAB_CHARACTER As Char = ControlChars.Tab

    ' Markers of the sample block in a binary data archive.
    Protected Const DATA_HEADER As String = "DATA"
    Protected Const NUM_CHANNELS_HEADER As String = "NUM_CHANNELS="

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates empty assignment and time stamp lists so the parse and property methods can call
    ''' Count and Clear on them straight away. _channels is left Nothing until EventChannels is
    ''' first read.
    ''' </summary>
    Protected Sub New()

        InputNames = New ArchivableList(Of String)
        InputTypes = New ArchivableList(Of Byte)
        AssignedBlockNames = New ArchivableList(Of String)
        AssignedOutputNames = New ArchivableList(Of String)
        InputAssignments = New ArchivableList(Of UInt32)
        TimeStamps = New ArchivableList(Of UInt32)

    End Sub

#End Region

#Region "Public Methods and Properties"


    ''' <summary>
    ''' Returns the backing list as it stands, which is Nothing until EventChannels has been read.
    ''' ParseDataValues reads EventChannels before it adds any channel.
    ''' </summary>
    Public ReadOnly Property Channels As IEnumerable(Of IEventChannel) Implements IEvent.Channels
        Get
            Return _channels
        End Get
    End Property

    ''' <summary>
    ''' Creates the list on first access. ParseDataValues uses this writable view to add the
    ''' channels.
    ''' </summary>
    Friend ReadOnly Property EventChannels As IList(Of IEventChannel)
        Get
            If _channels Is Nothing Then
                _channels = New List(Of IEventChannel)
            End If
            Return _channels
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt from the current field values on every read.
    ''' </summary>
    Public Overridable ReadOnly Property EventProperties As String Implements IEvent.EventProperties
        Get
            Return GetEventProperties()
        End Get
    End Property


    ''' <summary>
    ''' These five lists are read by shared index: entry i of InputNames describes the same input as
    ''' entry i of InputTypes, AssignedBlockNames, AssignedOutputNames and InputAssignments.
    ''' ParseInputAssignments fills them.
    ''' </summary>
    Protected Friend Property InputNames As ArchivableList(Of String)

    Protected Friend Property InputTypes As ArchivableList(Of Byte)

    Protected Friend Property AssignedBlockNames As ArchivableList(Of String)

    Protected Friend Property AssignedOutputNames As ArchivableList(Of String)

    Protected Friend Property InputAssignments As ArchivableList(Of UInt32)

    Protected Property TimeStamps As ArchivableList(Of UInt32)

    Protected Property TimeFraction As Int16 = 1

    ''' <summary>
    ''' Set by ParseDataHeader to the number of tab-separated fields on the sample-count line minus
    ''' one. It drives channel creation, channel naming and the width of the data header that
    ''' SaveTextFile writes.
    ''' </summary>
    Protected Property ChannelCount As Integer

    ''' <summary>
    ''' Interval between samples, read from the second data-header line. SaveTextFile writes index *
    ''' DeltaTime as each row's time and uses it to turn PreTriggerSamples back into a time.
    ''' </summary>
    Friend Property DeltaTime As Integer

    Friend Property BlockName As String Implements IEvent.BlockName

    Friend Property ControllerID As UInt32 Implements IEvent.ControllerID

    ''' <summary>
    ''' Starts empty, and the text-file load shown here does not set it.
    ''' </summary>
    Friend Property ControllerName As String = String.Empty Implements IEvent.ControllerName

    '! If this represents an event log file, the name of the file.
    Friend Property FileName As String = String.Empty Implements IEvent.FileName

    ' The time the first sample was taken.
    Friend Property StartTime As Date Implements IEvent.StartTime

    ' The time the last sample was taken.
    Friend Property EndTime As DateTime = DateTimeUtils.ToCSharpTime(0L) Implements IEvent.EndTime

    ''' <summary>
    ''' Expected sample count from the first data-header line. ParseDataValues compares the rows it
    ''' actually reads against it.
    ''' </summary>
    Friend Property TotalSamples As Integer Implements IEvent.TotalSamples

    ''' <summary>
    ''' The file stores a pre-trigger time, and ParseDataHeader divides it by DeltaTime to get this
    ''' count. For example, 550 with DeltaTime 100 gives 5, and SaveTextFile then writes it back as
    ''' 500.
    ''' </summary>
    Friend Property PreTriggerSamples As Integer Implements IEvent.PreTriggerSamples

#End Region

#Region "Methods"

    ''' <summary>
    ''' Only the channel list and ChannelCount are emptied here. Header fields, TotalSamples, the
    ''' assignment lists and ErrorString keep their values until a parse step overwrites them.
    ''' </summary>
    Protected Sub Clear()

        If _channels IsNot Nothing Then
            _channels.Clear()
        End If
        ChannelCount = 0

    End Sub

    ''' <summary>
    ''' Channel i gets input i's name with its block and output, and any channel beyond the parsed
    ''' inputs gets a 1-based "Channel n" label. For example, the third channel with two inputs
    ''' becomes "Channel 3". The first ChannelCount entries of _channels must be EventChannel
    ''' objects.
    ''' </summary>
    Protected Overridable Sub SetChannelNames()
        For i As Integer = 0 To ChannelCount - 1
            If Me.InputNames.Count > i Then
                CType(_channels(i), EventChannel).SetChannelNames(Me.InputNames(i), Me.AssignedBlockNames(i), Me.AssignedOutputNames(i))
            Else
                CType(_channels(i), EventChannel).SetChannelNames(String.Format("Channel {0}", i + 1), String.Empty, String.Empty)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one line per input. A constant's raw UInt32 is wrapped in a NumericValue of its
    ''' stored IODataType and shown in decimal, except InputInstance and UnsignedLong, which use the
    ''' LogicConstant base. A block assignment is shown with its block and output names.
    ''' </summary>
    Protected Function GetInputAssignmentProperties() As String
        Dim outString As New StringBuilder
        For i As Integer = 0 To Me.InputNames.Count - 1
            ' A blank block name marks a constant, because ParseInputAssignments stores
            ' String.Empty as the block name for constants.
            If String.IsNullOrWhiteSpace(Me.AssignedBlockNames(i)) Then
                ' We should have type, value and context.
                Dim constType As IODataType = CType(Me.InputTypes(i), IODataType)
                Dim constant As New NumericValue(Me.InputAssignments(i), constType)
                constant.Context.DisplayBase = NumberBaseType.Decimal
                If constType = IODataType.InputInstance OrElse constType = IODataType.UnsignedLong Then
                    constant.Context.DisplayBase = NumberBaseType.LogicConstant
                End If
                outString.AppendFormat(MLString.ml_string(129, "{0}:  constant={1}{2}"), Me.InputNames(i), constant.StringValue, Environment.NewLine)
            Else
                outString.AppendFormat(MLString.ml_string(130, "{0}:  block={1}    output={2}{3}"), Me.InputNames(i), Me.AssignedBlockNames(i), Me.AssignedOutputNames(i), Environment.NewLine)
            End If
        Next

        Return outString.ToString()
    End Function

    ''' <summary>
    ''' Produces the header lines (block, controller, file, start time), then a blank line, then the
    ''' input assignment lines from GetInputAssignmentProperties.
    ''' </summary>
    Private Function GetEventProperties() As String

        Dim outString As New StringBuilder

        outString.AppendFormat(MLString.ml_string(131, "Block:  {0}{1}"), Me.BlockName, Environment.NewLine)
        ' The X8 format pads the ID to eight hex digits, so an ID of 255 shows as 000000FF.
        outString.AppendFormat(MLString.ml_string(132, "Controller: {0}   ID: {1:X8}{2}"), Me.ControllerName, Me.ControllerID, Environment.NewLine)
        outString.AppendFormat(MLString.ml_string(133, "Configuration File:   {0}{1}"), Me.FileName, Environment.NewLine)
        ' StartTime is converted to local time before it is shown.
        outString.AppendFormat(MLString.ml_string(134, "Start Time:  {0}{1}"), Me.StartTime.ToLocalTime().ToString(), Environment.NewLine)

        outString.AppendLine()
        outString.Append(GetInputAssignmentProperties())

        Return outString.ToString()

    End Function

#End Region

#Region "Load & Save Methods"

#Region "String Constants Methods"

    ''' <summary>The text of the header line that starts a text file of this event kind.</summary>
    Protected MustOverride ReadOnly Property FILE_HEADER As String

    Friend MustOverride Sub Serialize(ByVal ar As Archive) Implements IEvent.Serialize

    ''' <summary>
    ''' These overridable markers are what ParseInputAssignments and ParseHeader search for, so a
    ''' subclass can change the text the parser expects.
    ''' </summary>
    Protected Overridable ReadOnly Property BLOCK_ASSIGNMENT_HEADER As String
        Get
            Return BLOCK_ASSIGNMENT_TAG
        End Get
    End Property

    Protected Overridable ReadOnly Property CONTROLLERID_HEADER As String
        Get
            Return CONTROLLERID_TAG
        End Get
    End Property

    Protected Overridable ReadOnly Property INPUT_ASSIGNMENTS_HEADER As String
        Get
            Return INPUT_ASSIGNMENTS_TAG
        End Get
    End Property

    Protected Overridable ReadOnly Property OUTPUT_ASSIGNMENT_HEADER As String
        Get
            Return OUTPUT_ASSIGNMENT_TAG
        End Get
    End Property

    ''' <summary>
    ''' OpenTextFile and ParseDataValues join these prompt texts to a warning with a blank line
    ''' between them, as "{0}{2}{2}{1}".
    ''' </summary>
    Protected Shared ReadOnly Property CONTINUE_PARTIAL_DATA As String
        Get
            Return MLString.ml_string(121, "Do you want to continue with only partial data?")

        End Get
    End Property

    Protected Shared ReadOnly Property CONTINUE_READING As String
        Get
            Return MLString.ml_string(122, "Do you want to continue reading the data?")

        End Get
    End Property

    Protected Overridable ReadOnly Property INVALID_FILE As String
        Get
            Return MLString.ml_string(123, "This is not a valid Data Logger data file!")

        End Get
    End Property

    ''' <summary>
    ''' {0} is filled from LineCounter, so the message names the line being parsed when the error
    ''' was recorded.
    ''' </summary>
    Protected Shared ReadOnly Property INVALID_LOADFILE As String
        Get
            Return MLString.ml_string(124, "Error reading file on line {0}.")

        End Get
    End Property

    ''' <summary>
    ''' {0} is TotalSamples and {1} is the number of rows actually stored.
    ''' </summary>
    Protected Shared ReadOnly Property LOADFILE_LESSTHAN_TOTALSAMPLES As String
        Get
            Return MLString.ml_string(125, "The total number of samples for the event is {0}, but only {1} were read from the file.")

        End Get
    End Property

    ''' <summary>
    ''' {0} is TotalSamples. ParseDataValues shows this message when the file holds more rows than
    ''' that.
    ''' </summary>
    Protected Shared ReadOnly Property LOADFILE_MORETHAN_TOTALSAMPLES As String
        Get
            Return MLString.ml_string(126, "The total number of samples ({0}) has been read, but there is more data in the file. You can use the sample size or read the remaining data.")

        End Get
    End Property

    Protected Shared ReadOnly Property UNEXPECTED_EOF As String
        Get
            Return MLString.ml_string(127, "Unexpected end of file.")
        End Get
    End Property

    Protected Shared ReadOnly Property UPLOAD_FAILED As String
        Get
            Return MLString.ml_string(128, "Error uploading data!")
        End Get
    End Property


#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Holds the message for the first problem a parse step records. ParseInputAssignments writes
    ''' it through the backing field _ErrorString, which is the same storage.
    ''' </summary>
    Protected Property ErrorString As String
    ''' <summary>
    ''' 1-based number of the line most recently read. OpenTextFile and every parse method that
    ''' reads ahead on the shared reader advance it, so INVALID_LOADFILE can name the right line.
    ''' </summary>
    Protected Property LineCounter As Integer

    '***************************************************************************************************************
    '* GROUP:  PROTECTED METHODS
    '***************************************************************************************************************
    ''' <summary>
    ''' Opens an event log test file (CSV) containing comma separated values with Tab Characters between each value (ASCII code 9) 
    ''' </summary>
    ''' <param name="fileNameAndPath">The full file name and path of the text file to open.</param>
    ''' <returns>Success</returns> 
    ''' <remarks></remarks>
    Protected Friend Overridable Function OpenTextFile(fileNameAndPath As String) As Boolean

        ' Blank lines are skipped. A line starting with a digit is tried as the data block, and
        ' the header and assignment markers are each parsed at their first occurrence only. The
        ' helper methods consume lines from the same reader, so the loop resumes after whatever
        ' they read. Only ParseDataValues can set success, so a file with no valid data block
        ' returns False.
        Using log.VerboseCall()

            Dim success As Boolean

            ' In case we are opening another file, clear all our member data.
            Clear()

            ' Open the file and read.
            Using reader As New System.IO.StreamReader(fileNameAndPath)

                ' Each flag stays True until its section has been parsed once, after which later
                ' matching lines are ignored.
                Dim firstHeaderObserved As Boolean = True
                Dim firstassignmentObserved As Boolean = True
                Me.LineCounter = 1
                Dim readStr As String = reader.ReadLine()

                Do While readStr IsNot Nothing
                    If String.IsNullOrWhiteSpace(readStr) Then
                        ' Skip blank lines.
                    Else
                        If IsDataStart(readStr) Then
                            ' We have found the start of the data.
                            If firstHeaderObserved = True Then
                                ' Reaching the data before any header line prompts the user. No
                                ' ends the scan with success False, while Yes resets StartTime and
                                ' carries on to parse the data.
                                Dim response = Utilities.CustomMessageBoxController.ShowMessage(String.Format("{0}{2}{2}{1}", Me.INVALID_FILE, CONTINUE_READING, Environment.NewLine), "", MESSAGEBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True)
                                If response = Windows.Forms.DialogResult.No Then
                                    Exit Do
                                Else
                                    Me.StartTime = Nothing
                                End If
                            End If
                            ' If the data header does not parse, scanning continues after the
                            ' lines it consumed, so a later digit-led line can be tried again.
                            If ParseDataHeader(reader, readStr) Then
                                success = ParseDataValues(reader)
                                Exit Do
                            End If
                        End If
                        ' A digit-led line that failed as a data header still falls through to
                        ' these checks, since they are not in an Else branch.
                        If firstHeaderObserved = True AndAlso IsHeaderStart(readStr) Then
                            firstHeaderObserved = False
                            ' The return value is ignored, so a header that does not parse does
                            ' not stop the load.
                            ParseHeader(reader, readStr)
                        End If
                        If firstassignmentObserved AndAlso IsAssignmentsStart(readStr) Then
                            firstassignmentObserved = False
                            ParseInputAssignments(reader)
                        End If
                    End If
                    readStr = reader.ReadLine
                    Me.LineCounter += 1
                Loop
            End Using

            ' The warning appears only when the load failed and an error text exists. Otherwise
            ' channels are named, including after a failure with no text, such as a declined
            ' prompt.
            If Not success AndAlso Not String.IsNullOrWhiteSpace(ErrorString) Then
                Utilities.CustomMessageBoxController.ShowMessage(String.Format("{0}{2}{2}{1}", UPLOAD_FAILED, Me.ErrorString, Environment.NewLine), "", MESSAGEBOX_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
            Else
                SetChannelNames()
            End If

            Return success
        End Using

    End Function

    ''' <summary>
    ''' Writes the event data to a file
    ''' </summary>
    ''' <param name="fileNameAndPath">The file name and path>.</param>
    ''' <returns>Success</returns> 
    ''' <remarks></remarks>
    Protected Friend Overridable Function SaveTextFile(fileNameAndPath As String) As Boolean

        ' Writes the layout that OpenTextFile reads. Channels must hold at least one channel,
        ' because Channels(0) supplies the sample count and the number of rows.
        Using log.VerboseCall()

            Dim success As Boolean = False

            Using writer As New System.IO.StreamWriter(fileNameAndPath)

                Dim line As String

                writer.Write(Me.BlockName)
                writer.Write(String.Format("  {0}  ", FILE_HEADER))
                ' Date and time use fixed invariant formats after conversion to local time.
                ' ParseHeader passes the text from "Date=" onward to DateTimeUtils.ParseDateTime.
                writer.Write(String.Format("Date={0}  ", Me.StartTime.ToLocalTime.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)))
                writer.WriteLine(String.Format("Time={0}", Me.StartTime.ToLocalTime.ToString("HH:mm:ss.fff", CultureInfo.InvariantCulture)))

                ' The {0:X} format writes the ID in hex without padding, so 255 becomes
                ' "ControllerID=FF". ParseHeader reads it back with AllowHexSpecifier.
                writer.WriteLine(String.Format("ControllerID={0:X}", ControllerID))
                writer.WriteLine()
                writer.WriteLine(INPUT_ASSIGNMENTS_TAG)
                For i As Integer = 0 To Me.InputNames.Count - 1
                    If String.IsNullOrWhiteSpace(Me.AssignedBlockNames(i)) Then
                        ' We should have type, value and context.
                        Dim constType As IODataType = CType(Me.InputTypes(i), IODataType)
                        Dim constant As New NumericValue(Me.InputAssignments(i), constType)
                        constant.Context.DisplayBase = NumberBaseType.Decimal
                        If constType = IODataType.InputInstance OrElse constType = IODataType.UnsignedLong Then
                            constant.Context.DisplayBase = NumberBaseType.LogicConstant
                        End If
                        ' The invariant culture makes the decimal separator '.', which is what
                        ' ParseInputAssignments tests to decide between a single value and an
                        ' integer.
                        writer.WriteLine(String.Format("{0}:  constant={1}", Me.InputNames(i), constant.StringValue(CultureInfo.InvariantCulture)))
                    Else
                        writer.WriteLine(String.Format("{0}:  block={1} output={2}", Me.InputNames(i), Me.AssignedBlockNames(i), Me.AssignedOutputNames(i)))
                    End If
                Next
                writer.WriteLine()
                writer.WriteLine()

                ' The template is "{0}" followed by a tab and "0" for each channel, so with 3
                ' channels it is "{0}\t0\t0\t0". That gives ChannelCount + 1 fields, which
                ' ParseDataHeader turns back into ChannelCount.
                line = "{0}"
                For i As Integer = 1 To ChannelCount
                    line += TAB_CHARACTER & "0"
                Next

                ' Sample count.
                writer.WriteLine(String.Format(line, Channels(0).ChannelData.Count))
                ' Delta time.
                writer.WriteLine(String.Format(line, Me.DeltaTime))
                If Me.DeltaTime > 0 Then       ' avoid divide by 0
                    ' Pre-Trigger Time.
                    writer.WriteLine(String.Format(line, Me.PreTriggerSamples * Me.DeltaTime))
                Else
                    writer.WriteLine(String.Format(line, 0))
                End If

                'The channel data and time in seconds
                For index As Integer = 0 To Channels(0).ChannelData.Count - 1
                    For Each channel As EventChannel In Channels
                        writer.Write(CDbl(channel.ChannelData(index)).ToString("F10", CultureInfo.InvariantCulture))
                        writer.Write(TAB_CHARACTER)
                    Next
                    writer.WriteLine(index * Me.DeltaTime)
                Next

                success = True

            End Using

            Return success
        End Using

    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Prefix match, so the marker must start the line.
    ''' </summary>
    Protected Overridable Function IsAssignmentsStart(readStr As String) As Boolean
        Return readStr.StartsWith(INPUT_ASSIGNMENTS_HEADER)
    End Function


    ''' <summary>
    ''' Determines whether the input string indicates the start of the data to be loaded
    ''' </summary>
    ''' <param name="readStr">The line of text.</param>
    ''' <returns>True if the input string can start a data line.</returns> 
    ''' <remarks></remarks>
    Protected Overridable Function IsDataStart(readStr As String) As Boolean
        ' The first line is the number of data values. So if it starts with a number it's the start of the data.
        '< If BlockName begins with a number the header will not be detected 

        Dim dataObserved As Boolean = False
        ' ElementAt(0) needs a non-empty string, and OpenTextFile only calls this on non-blank
        ' lines. Only the first character is checked, so "1abc" counts as data while " 12" does
        ' not.
        Select Case readStr.ElementAt(0)
            Case "0"c To "9"c
                dataObserved = True
        End Select

        Return dataObserved
    End Function
    ''' <summary>
    ''' Determines whether the input string indicates the start of the header 
    ''' </summary>
    ''' <param name="readStr">The line of text.</param>
    ''' <returns>True if the input string can start a header.</returns> 
    ''' <remarks></remarks>
    Protected Overridable Function IsHeaderStart(readStr As String) As Boolean
        ' Contains rather than StartsWith, because the header line has the block name before the
        ' marker and Date/Time after it.
        Return readStr.Contains(FILE_HEADER)
    End Function

    ''' <summary>
    ''' Reads three lines in turn: the sample count (with the channel count taken from its field
    ''' count), DeltaTime, and the pre-trigger time, which is converted to a sample count. It
    ''' returns True only when all three parse. Each failure records the current line in
    ''' ErrorString.
    ''' </summary>
    Protected Overridable Function ParseDataHeader(reader As System.IO.StreamReader, firstLine As String) As Boolean

        Dim success As Boolean = False
        Dim readStr As String = firstLine

        ' The first line is the number of data values.
        Dim words As String() = readStr.Split(New Char() {TAB_CHARACTER})
        ' For example, "1000\t0\t0\t0" splits into 4 words, giving ChannelCount 3 and then
        ' TotalSamples 1000.
        Me.ChannelCount = words.Count - 1
        If Me.ChannelCount <= 0 Then
            ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
        End If
        If Not Integer.TryParse(words(0), Me.TotalSamples) Then
            ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
        Else
            readStr = reader.ReadLine()
            ' A blank line here is reported as an unexpected end of file, the same as a real one.
            If String.IsNullOrWhiteSpace(readStr) Then
                ErrorString = UNEXPECTED_EOF
            Else
                Me.LineCounter += 1
                words = readStr.Split(New Char() {TAB_CHARACTER})
                If words.Count > 0 Then
                    If Not Integer.TryParse(words(0), Me.DeltaTime) Then
                        ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                        Exit Function
                    End If
                Else
                    ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                    Exit Function
                End If

                ' Pre-Trigger Samples
                readStr = reader.ReadLine()
                If String.IsNullOrWhiteSpace(readStr) Then
                    ErrorString = UNEXPECTED_EOF
                Else
                    Me.LineCounter += 1
                    words = readStr.Split(New Char() {TAB_CHARACTER})
                    If words.Count > 0 Then
                        If Not Integer.TryParse(words(0), Me.PreTriggerSamples) Then
                            ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                            Exit Function
                        Else
                            ' Change to Pre-Trigger number of samples.
                            If Me.DeltaTime > 0 Then    ' avoid divide by 0
                                ' Truncates toward zero: 550 / 100 = 5.5 becomes 5.
                                Me.PreTriggerSamples = CInt(Math.Truncate(CDbl(Me.PreTriggerSamples) / CDbl(Me.DeltaTime)))
                            Else
                                ' If the deltaTime is 0 then there are no Pre-trigger samples
                                Me.PreTriggerSamples = 0
                            End If
                        End If
                    Else
                        ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                        Exit Function
                    End If

                    success = True
                End If
            End If
        End If
        Return success

    End Function

    ''' <summary>
    ''' Creates ChannelCount new channels, then reads rows until a blank line or end of file. Each
    ''' row needs at least ChannelCount tab-separated fields, and extra fields such as the time
    ''' column are ignored. It returns False only when the user declines to keep a short data set.
    ''' </summary>
    Protected Overridable Function ParseDataValues(reader As System.IO.StreamReader) As Boolean

        Dim success As Boolean = True
        Dim readStr As String

        For i As Integer = 1 To ChannelCount
            EventChannels.Add(New EventChannel With {.Color = channelColors(i Mod 8)})
        Next

        Dim askedToContinue As Boolean = True

        ' Load all the data.
        readStr = reader.ReadLine()
        Dim numSamples As Integer = 0
        While Not String.IsNullOrWhiteSpace(readStr)

            Me.LineCounter += 1

            ' The check runs before a row is parsed, once numSamples exceeds TotalSamples. With
            ' TotalSamples 1000, the prompt first appears before the 1002nd row, after 1001 rows
            ' have been stored. Yes turns off all further prompts, including the short-data one.
            ' No stops reading, keeps the rows read so far and leaves success True.
            If askedToContinue AndAlso numSamples > TotalSamples Then
                Dim message As String = String.Format(LOADFILE_MORETHAN_TOTALSAMPLES, TotalSamples)

                Dim response = Utilities.CustomMessageBoxController.ShowMessage(String.Format("{0}{2}{2}{1}", message, CONTINUE_READING, Environment.NewLine), "", MESSAGEBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True)
                If response = Windows.Forms.DialogResult.Yes Then
                    askedToContinue = False
                Else
                    Exit While
                End If
            End If

            Dim words As String() = readStr.Split(New Char() {TAB_CHARACTER})
            ' Too few fields ends reading with an error, and the rows already added stay in the
            ' channels.
            If words.Count < Me.ChannelCount Then
                Me.ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                Exit While
            End If

            Dim values(Me.ChannelCount - 1) As Single
            For index As Integer = 0 To Me.ChannelCount - 1
                ' A comma is replaced with the invariant decimal point, so "1,5" and "1.5"
                ' both load as 1.5. Exit While here ends the whole data loop, not only this
                ' row, before any of the row's values are added.
                If Not Single.TryParse(words(index).Replace(",", CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator), NumberStyles.Float, CultureInfo.InvariantCulture, values(index)) Then
                    Me.ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                    Exit While
                End If
            Next
            ' Values are added only after the whole row has parsed, which keeps every channel the
            ' same length.
            For index As Integer = 0 To Me.ChannelCount - 1
                CType(Channels(index), EventChannel).Add(values(index))
            Next

            numSamples += 1

            readStr = reader.ReadLine

        End While

        ' Asked only if the extra-data prompt was never accepted. Answering No makes the load
        ' report failure even though the rows read stay in the channels.
        If askedToContinue AndAlso numSamples < TotalSamples Then
            Dim message As String = String.Format(LOADFILE_LESSTHAN_TOTALSAMPLES, TotalSamples, numSamples)

            Dim response = Utilities.CustomMessageBoxController.ShowMessage(String.Format("{0}{2}{2}{1}", message, CONTINUE_PARTIAL_DATA, Environment.NewLine), "", MESSAGEBOX_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True)
            If response = Windows.Forms.DialogResult.No Then
                success = False
            End If
        End If

        Return success

    End Function

    ''' <summary>
    ''' Takes the block name from the text before FILE_HEADER, needs both "Date=" and "Time=", and
    ''' parses the date from "Date=" to the end of the line. Only then does it read one more line,
    ''' which must start with CONTROLLERID_HEADER. It returns True only when every step succeeds,
    ''' and a failed step leaves the later fields unchanged.
    ''' </summary>
    Protected Overridable Function ParseHeader(reader As System.IO.StreamReader, firstLine As String) As Boolean

        Using log.VerboseCall()

            Dim success As Boolean = False
            Dim readStr As String = firstLine

            Dim index As Integer = readStr.IndexOf(FILE_HEADER)
            ' When called from OpenTextFile, IsHeaderStart has already found FILE_HEADER, so
            ' IndexOf does not return -1 here.
            Me.BlockName = readStr.Substring(0, index).Trim()
            If readStr.Contains("Date=") AndAlso readStr.Contains("Time=") Then
                index = readStr.IndexOf("Date=")
                Dim dateText As String = readStr.Substring(index)
                If DateTimeUtils.ParseDateTime(dateText, Me.StartTime) Then

                    readStr = reader.ReadLine()
                    ' This line is consumed even when it is not a ControllerID line, and
                    ' OpenTextFile does not see it again.
                    Me.LineCounter += 1

                    If (Not String.IsNullOrWhiteSpace(readStr)) AndAlso readStr.StartsWith(CONTROLLERID_HEADER) Then
                        ' The text after the first '=' is parsed as hex. For example,
                        ' "ControllerID=1A2B" gives 6699.
                        Dim controllerIDText As String = readStr.Split(New Char() {"="c})(1)
                        If UInt32.TryParse(controllerIDText, NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, Me.ControllerID) Then
                            success = True
                        End If
                    End If
                End If
            End If

            Return success
        End Using

    End Function

    ''' <summary>
    ''' Clears the five assignment lists, then reads one input per line until a blank line or end of
    ''' file, taking the name from the text before the first ':'. A value that cannot be parsed
    ''' records the line in ErrorString and stops the loop.
    ''' </summary>
    Protected Overridable Function ParseInputAssignments(reader As System.IO.StreamReader) As Boolean

        Using log.VerboseCall()

            Dim success As Boolean = False
            Me.InputNames.Clear()
            Me.InputAssignments.Clear()
            Me.InputTypes.Clear()
            Me.AssignedBlockNames.Clear()
            Me.AssignedOutputNames.Clear()

            Dim readStr As String = reader.ReadLine
            Me.LineCounter += 1
            Dim words As String()
            Do While Not String.IsNullOrWhiteSpace(readStr)
                words = readStr.Split(New Char() {":"c})
                If words.Count > 0 Then
                    Dim inputName As String = words(0)
                    If readStr.Contains(CONSTANT_ASSIGNMENT_HEADER) Then
                        ' The value is the text between the first and second '=', so "In1:
                        ' constant=1,5" yields "1,5", which the comma replacement turns into
                        ' "1.5".
                        words = readStr.Split(New Char() {"="c})
                        If words.Count > 1 Then
                            Dim valueStr As String = words(1)
                            valueStr = valueStr.Replace(",", CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator)
                            ' A single may be entered as 7 or 7.0 but the constant radio button is only
                            ' used for eithe a single(7.0), unsigned long or Boolean type
                            If valueStr.Contains(".") Then
                                Dim singleValue As Single
                                If Single.TryParse(valueStr, NumberStyles.Float, CultureInfo.InvariantCulture, singleValue) Then
                                    ' Convert the single value into the bits of an UInt32
                                    ' we did a "BitConverter.ToUint32" in the writting of the data and now are doing the opposite
                                    Me.InputAssignments.Add(BitConverter.ToUInt32(BitConverter.GetBytes(singleValue), 0))
                                    Me.InputTypes.Add(CByte(IODataType.SingleFloat))
                                    Me.AssignedBlockNames.Add(String.Empty)
                                    Me.AssignedOutputNames.Add(String.Empty)
                                Else
                                    _ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                                    Exit Do
                                End If
                            Else
                                Dim assignmentValue As UInt32
                                ' A negative integer such as -3 fails this parse, and because it
                                ' is not "true" or "false" it ends the loop with an error.
                                If UInt32.TryParse(valueStr, assignmentValue) Then
                                    Me.InputAssignments.Add(assignmentValue)
                                    Me.InputTypes.Add(CByte(IODataType.SignedLong))
                                    Me.AssignedBlockNames.Add(String.Empty)
                                    Me.AssignedOutputNames.Add(String.Empty)
                                ElseIf String.Compare(valueStr, "true", True) = 0 Then
                                    ' "true" and "false" (in any case) become 65535 and 0 with the
                                    ' UnsignedLong type.
                                    Me.InputAssignments.Add(65535UI)
                                    Me.InputTypes.Add(CByte(IODataType.UnsignedLong))
                                    Me.AssignedBlockNames.Add(String.Empty)
                                    Me.AssignedOutputNames.Add(String.Empty)
                                ElseIf String.Compare(valueStr, "false", True) = 0 Then
                                    Me.InputAssignments.Add(0)
                                    Me.InputTypes.Add(CByte(IODataType.UnsignedLong))
                                    Me.AssignedBlockNames.Add(String.Empty)
                                    Me.AssignedOutputNames.Add(String.Empty)
                                Else
                                    _ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                                    Exit Do
                                End If
                            End If
                        End If
                    ElseIf readStr.Contains(BLOCK_ASSIGNMENT_HEADER) AndAlso readStr.Contains(OUTPUT_ASSIGNMENT_HEADER) Then
                        ' For "In2:  block=PID1 output=Out", the block name is the text from the
                        ' '=' after "block" up to where "output" starts, trimmed to "PID1". The
                        ' output name is the text after the next '=', trimmed to "Out".
                        Dim startIndex As Integer = readStr.IndexOf(BLOCK_ASSIGNMENT_HEADER)
                        Dim endIndex As Integer = readStr.IndexOf(OUTPUT_ASSIGNMENT_HEADER)
                        Dim equalIndex As Integer = readStr.IndexOf("="c, startIndex) + 1
                        Me.AssignedBlockNames.Add(readStr.Substring(equalIndex, endIndex - equalIndex).Trim())
                        equalIndex = readStr.IndexOf("="c, endIndex) + 1
                        Me.AssignedOutputNames.Add(readStr.Substring(equalIndex).Trim())
                        Me.InputTypes.Add(CByte(IODataType.Boolean))
                        Me.InputAssignments.Add(0)
                    End If
                    ' The name is added after the values, so for constant and block lines, index i
                    ' stays aligned across all five lists.
                    Me.InputNames.Add(inputName)
                Else
                    _ErrorString = String.Format(INVALID_LOADFILE, Me.LineCounter)
                    Exit Do
                End If
                readStr = reader.ReadLine
                Me.LineCounter += 1
            Loop

            ' Success depends only on whether any error text is present, including text recorded
            ' before this method ran. OpenTextFile ignores the return value.
            If String.IsNullOrWhiteSpace(_ErrorString) Then
                success = True
            End If

            Return success
        End Using
    End Function

#End Region

#End Region

#Region "Data Members"

    ''' <summary>
    ''' Backing list for Channels and EventChannels. It stays Nothing until EventChannels is first
    ''' read.
    ''' </summary>
    Private _channels As IList(Of IEventChannel)

#End Region

End Class
