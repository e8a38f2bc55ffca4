' Holds the result of a white-noise frequency-response test as a data-logger event, keeping four
' numbered raw-data columns next to the plotted event channels. A test starts with Initialize,
' which copies the input assignments from the response properties, and AddChannelData then builds
' the frequency, gain and phase channels from the computed response. The four raw columns travel
' with the event by two routes: the text file, after the base class has read or written its part,
' and the binary archive, after the base class has serialized its part. Each route writes a data
' header that it later looks for when reading, and the archive route also writes a version number
' and a channel header.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

Friend Class WhiteNoiseEvent
    Inherits SEBlockEvent

    ''' <summary>
    ''' Palette for the gain and phase channels, indexed by twice the channel number and by twice
    ''' the channel number plus one.
    ''' </summary>
    Private channelColors As Color() = {Color.Teal, _
                                         Color.Red, _
                                         Color.Green, _
                                         Color.Blue, _
                                         Color.Yellow, _
                                         Color.Magenta, _
                                         Color.Cyan, _
                                         Color.OrangeRed}

    Private log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseEvent")

    ''' <summary>
    ''' Replaced with a fresh instance whenever a file is opened or an archive is loaded, so values
    ''' from an earlier test do not carry over.
    ''' </summary>
    Private _properties As WhiteNoiseResponseProperties
    ''' <summary>
    ''' Raw data columns keyed 0 to 3, each holding one value per sample; every read and write path
    ''' indexes them by these four keys.
    ''' </summary>
    Private _rawData As Dictionary(Of Integer, ICollection(Of Double))


    Public ReadOnly Property Properties() As WhiteNoiseResponseProperties
        Get
            Return _properties
        End Get
    End Property

    Public ReadOnly Property RawDataCollection() As Dictionary(Of Integer, ICollection(Of Double))
        Get
            Return _rawData
        End Get
    End Property

    ''' <summary>
    ''' Starts a test from its properties: the input assignments become the event's assignment
    ''' lists and the raw data columns are emptied for the download.
    ''' </summary>
    Public Sub Initialize(ByVal properties As WhiteNoiseResponseProperties)
        _properties = properties
        InitializeRawDataCollection()
        ' The property collections are parallel and are read by the same index i, so each must
        ' have at least as many entries as InputNames.
        For i As Integer = 0 To properties.InputNames.Count - 1
            Dim value As String = properties.AssignedValues.ElementAt(i)
            InputNames.Add(properties.InputNames.ElementAt(i))
            InputTypes.Add(CByte(properties.DataTypes.ElementAt(i)))
            AssignedBlockNames.Add(properties.AssignedBlockNames.ElementAt(i))
            AssignedOutputNames.Add(properties.AssignedOutputNames.ElementAt(i))
            ' An empty or null assigned value becomes 0, so it never reaches ConvertToInt.
            InputAssignments.Add(If(String.IsNullOrEmpty(value), 0UI, ConvertToInt(value, properties.DataTypes.ElementAt(i))))
        Next
    End Sub

    Public Sub AddChannelData(ByVal data As IEnumerable(Of IEnumerable(Of FrequencyResponseValue)))
        Using log.VerboseCall()
            ' Numbering starts at 1, so the first block's channels are GAIN1 and PHASE1 and take
            ' colors 2 and 3 (Green and Blue).
            Dim channelIndex As Integer = 1

            EventChannels.Clear()

            For Each blockFreqResponse In data
                ' Only the first block adds the FREQUENCY channel, so every block is assumed to
                ' share the frequency points of the first one.
                If EventChannels.Count = 0 Then
                    'first checked channel gets frequency data
                    Dim fr As New SSEEventChannel
                    fr.SetChannelName("FREQUENCY")

                    For Each frData In blockFreqResponse
                        fr.Add(CSng(frData.Frequency))
                    Next
                    EventChannels.Add(fr)
                End If

                Dim gain As New SSEEventChannel
                Dim phase As New SSEEventChannel

                gain.SetChannelName("GAIN" & channelIndex)
                phase.SetChannelName("PHASE" & channelIndex)

                gain.Color = channelColors(2 * channelIndex)
                phase.Color = channelColors(2 * channelIndex + 1)

                For Each frData In blockFreqResponse
                    gain.Add(CSng(frData.Magnitude))
                    phase.Add(CSng(frData.Phase))
                Next
                EventChannels.Add(gain)
                EventChannels.Add(phase)
                channelIndex += 1
            Next

            ' One frequency channel plus a gain and a phase channel per block; for example, two
            ' blocks give 5 channels.
            ChannelCount = EventChannels.Count
        End Using
    End Sub

    Protected Friend Overrides Function OpenTextFile(ByVal fileNameAndPath As String) As Boolean
        Using log.VerboseCall()

            ' Resets the properties and the raw columns before the base read, so a file without a
            ' data section leaves four empty columns.
            _properties = New WhiteNoiseResponseProperties()
            InitializeRawDataCollection()

            Dim fileOpened As Boolean = MyBase.OpenTextFile(fileNameAndPath)

            If fileOpened Then
                ' LineCounter tracks the current line number so that ParseRawData can report which
                ' line failed.
                LineCounter = 1 'set the "okay" default
                Using fileStream As New System.IO.StreamReader(fileNameAndPath)
                    Dim line As String
                    line = fileStream.ReadLine()
                    While line IsNot Nothing
                        ' Skips everything up to the first line that equals DATA_HEADER exactly;
                        ' the raw rows start on the line after it.
                        If (Not String.IsNullOrWhiteSpace(line)) AndAlso _
                            line = DATA_HEADER Then
                            ParseRawData(fileStream)

                            Exit While
                        End If
                        line = fileStream.ReadLine()
                        LineCounter += 1
                    End While
                End Using
            End If

            OpenTextFile = fileOpened
        End Using
    End Function

    Protected Friend Overrides Function SaveTextFile(ByVal fileNameAndPath As String) As Boolean
        Using log.VerboseCall()
            Dim fileSaved As Boolean = MyBase.SaveTextFile(fileNameAndPath)

            If fileSaved Then
                ' Opening the writer with append set to True adds the raw section after the base
                ' content instead of overwriting it.
                Using fileStream As New System.IO.StreamWriter(fileNameAndPath, True)
                    'base file has already been written and we've closed that stream.
                    'we'll open a new stream in "append" mode to add the application specific data.
                    fileStream.WriteLine()
                    fileStream.WriteLine(DATA_HEADER)
                    ' Writes one row per sample, with the count taken from column 0. A column with
                    ' fewer values writes 0 through ElementAtOrDefault, and each row ends with a
                    ' tab.
                    For j As Integer = 0 To RawDataCollection(0).Count - 1
                        For i As Integer = 0 To RawDataCollection.Count - 1
                            fileStream.Write(RawDataCollection(i).ElementAtOrDefault(j))
                            fileStream.Write(vbTab)
                        Next
                        fileStream.WriteLine()
                    Next j
                End Using

            End If

            SaveTextFile = fileSaved
        End Using
    End Function

    Friend Overrides Sub Serialize(ByVal ar As Archive)
        Using log.VerboseCall()
            MyBase.Serialize(ar)

            If ar.IsStoring Then
                'we've already written the base class data to the XML archive.  We need to go get our
                'arbitrary data now
                Dim cValue As Byte() = StringUtils.UTF8StringToByteArray(DATA_HEADER)
                ' Stored layout: header bytes, a Short version of 1, channel header bytes, the
                ' channel count, the sample count, and then the Singles for each sample in column
                ' order.
                ar.Write(cValue)
                ar.Write(CShort(1)) 'version 1
                cValue = StringUtils.UTF8StringToByteArray(NUM_CHANNELS_HEADER)
                ar.Write(cValue)
                ar.Write(RawDataCollection.Count)
                ar.Write(Properties.SampleCount)

                ' Values are written sample by sample, which interleaves the columns. For example,
                ' a SampleCount of 100 with four columns writes 400 Singles, and missing entries
                ' are written as 0.
                For j As Integer = 0 To Properties.SampleCount - 1
                    For i As Integer = 0 To RawDataCollection.Count - 1
                        ar.Write(CSng(RawDataCollection(i).ElementAtOrDefault(j)))
                    Next
                Next

            Else
                _properties = New WhiteNoiseResponseProperties()
                'Retrieve the data header
                Dim numBytes As Integer = StringUtils.UTF8StringToByteArray(DATA_HEADER).Count
                Dim bArray(numBytes) As Byte
                ar.Read(bArray, numBytes)
                If StringUtils.ConvertUTF8ArrayToString(bArray) = DATA_HEADER Then
                    'Now we retrieve the version number
                    Dim version As Short
                    ar.Read(version)
                    If version = 1 Then
                        Dim sampleSize As Integer

                        'Now we retrieve the channel header
                        numBytes = StringUtils.UTF8StringToByteArray(NUM_CHANNELS_HEADER).Count
                        ReDim bArray(numBytes)
                        ar.Read(bArray, numBytes)
                        If StringUtils.ConvertUTF8ArrayToString(bArray) = NUM_CHANNELS_HEADER Then
                            ' The stored channel count is read into sampleSize and then
                            ' overwritten by the sample count on the next read.
                            ar.Read(sampleSize) 'we only care about the total number of values here
                            InitializeRawDataCollection()
                            'Now get the number of samples
                            ar.Read(sampleSize)

                            Dim x As Integer = 0
                            Dim y As Integer = 0

                            ' The counter x cycles through columns 0 to 3 and y counts complete
                            ' samples, so exactly 4 × sampleSize Singles are read back into
                            ' Doubles.
                            While (y < sampleSize)

                                RawDataCollection(x).Add(CDbl(ar.Read(Of Single)()))
                                x += 1
                                If (x = 4) Then
                                    x = 0
                                    y += 1
                                End If
                            End While
                        Else
                            log.WarnFormat("version number does not match.  expected: {0}.  received: {1}", CShort(1), version)
                        End If
                    End If
                Else
                    log.Warn("did not find data header")
                End If
            End If
        End Using
    End Sub

    Private Function ConvertToInt(ByVal value As String, ByVal dataType As IODataType) As UInteger
        ' Floating values are returned as the raw IEEE bit pattern of the Single rather than a
        ' rounded integer. Text that does not parse falls through to the final return of 0.
        If dataType = IODataType.Floating Then
            Dim floatVal As Single
            If Single.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, floatVal) Then
                Return BitConverter.ToUInt32(BitConverter.GetBytes(floatVal), 0)
            End If
        ElseIf dataType = IODataType.Boolean OrElse dataType = IODataType.Edge Then
            ' Boolean and Edge values map to 1 or 0 through CBool. Other types use CUInt, which
            ' throws on text that is not numeric.
            Return CUInt(If(CBool(value), 1, 0))
        Else
            Return CUInt(value)

        End If
        Return 0UI
    End Function

    Private Sub InitializeRawDataCollection()
        ' A new dictionary is created rather than the old one being cleared, so references to an
        ' earlier RawDataCollection keep their old contents.
        _rawData = New Dictionary(Of Integer, ICollection(Of Double))
        _rawData.Add(0, New List(Of Double))
        _rawData.Add(1, New List(Of Double))
        _rawData.Add(2, New List(Of Double))
        _rawData.Add(3, New List(Of Double))
    End Sub

    ''' <summary>
    ''' Parses the raw data from file.  Note that the 'reader' is expected to be positioned right after the data header line
    ''' </summary>
    ''' <param name="reader">The StreamReader that is reading the file</param>
    ''' <returns>true if the raw data was found and parsed properly, false if an error occurred</returns>
    Private Function ParseRawData(ByVal reader As System.IO.StreamReader) As Boolean
        Using log.VerboseCall()
            Dim line As String = reader.ReadLine()
            LineCounter += 1
            ' Reading stops at the first blank line or at the end of the file, which marks the end
            ' of the raw section.
            While (Not String.IsNullOrWhiteSpace(line))

                'We are looking for several lines, each should contain the proper amount of values.
                Dim params As String() = line.Split(New Char() {vbTab})
                ' Only the first four tab-separated fields are used. A line with fewer fields
                ' stops parsing and sets ErrorString.
                If params.Count >= RawDataCollection.Count Then
                    For i As Integer = 0 To RawDataCollection.Count - 1
                        Dim dVal As Double
                        ' Commas are replaced by the invariant decimal point before parsing, so
                        ' "1,5" and "1.5" both read as 1.5.
                        If Double.TryParse(params(i).Replace(",", Globalization.CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator), _
                                           Globalization.NumberStyles.Float, _
                                           Globalization.CultureInfo.InvariantCulture, _
                                           dVal) Then
                            RawDataCollection(i).Add(dVal)
                        Else
                            ErrorString = String.Format(INVALID_LOADFILE, LineCounter)
                            log.ErrorFormat("{0}.  unable to parse {1}", ErrorString, params(i))
                            ' A bad value jumps straight to the final check, leaving the columns
                            ' partly filled. Values already added on that line stay, so the column
                            ' counts differ and the result is False.
                            GoTo PARSED
                        End If
                    Next
                Else
                    'unexpected.
                    ErrorString = String.Format(INVALID_LOADFILE, LineCounter)
                    log.ErrorFormat("{0}.  not enough data values on the line: {1}", ErrorString, line)
                    Exit While
                End If
                line = reader.ReadLine()
                LineCounter += 1
            End While

PARSED:
            ' Returns True only when all four columns hold the same number of values and that
            ' number equals Properties.SampleCount.
            Return RawDataCollection(0).Count = RawDataCollection(1).Count AndAlso _
                    RawDataCollection(0).Count = RawDataCollection(2).Count AndAlso _
                    RawDataCollection(0).Count = RawDataCollection(3).Count AndAlso _
                    RawDataCollection(0).Count = Properties.SampleCount
        End Using
    End Function
End Class
