Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

''' <summary>
''' White Noise Response Document
''' </summary>
''' <remarks></remarks>
Friend Class WhiteNoiseDocument : Inherits SSEDocument
   ''' <summary>
   ''' Version written first in the binary archive. Loading reads the property fields only when
   ''' the stored number equals this one.
   ''' </summary>
   Private Const CURRENT_VERSION_NUM As Short = 1
   ''' <summary>
   ''' Every text header ends in "=" because ParseProperties splits on "=" and then adds it back
   ''' to the name before matching.
   ''' </summary>
   Private Const FOURIER_SAMPLE_SIZE_HEADER As String = "FOURIER_SAMPLE_SIZE="
   Private Const FOURIER_STEP_SIZE_HEADER As String = "FOURIER_STEP_SIZE="
   Private Const FREQUENCY_RANGE_ENABLED_HEADER As String = "FREQUENCY_RANGE_ENABLED="
   Private Const FREQUENCY_RANGE_MIN_HEADER As String = "FREQUENCY_RANGE_MIN_HZ="
   Private Const FREQUENCY_RANGE_MAX_HEADER As String = "FREQUENCY_RANGE_MAX_HZ="
   Private Const MEDIAN_FILTER_ENABLED_HEADER As String = "MEDIAN_FILTER_ENABLED="
   Private Const MEDIAN_FILTER_WINDOW_SIZE_HEADER As String = "MEDIAN_FILTER_WINDOW_SIZE="
   Private Const NORMALIZE_PHASES_HEADER As String = "NORMALIZE_PHASE="
   Private Const NUM_CHANNELS_HEADER As String = "NUM_CHANNELS="
   Private Const OUTPUT_FILTER_ENABLE As String = "OUTPUT_FILTER_ENABLE="
   Private Const OUTPUT_FILTER_TIME_CONSTANT As String = "OUTPUT_FILTER_TIME_CONSTANT="
   Private Const OUTPUT_SAMPLE_RATE_HEADER As String = "OUTPUT_SAMPLE_RATE="
   Private Const SAMPLE_COUNT_HEADER As String = "SAMPLE_COUNT="
   Private Const SAMPLE_RATE_HEADER As String = "SAMPLE_RATE="
   Private Const SIGMA_HEADER As String = "SIGMA="
   ''' <summary>
   ''' Marks the start of the property block in text files. It is also the last line of a text
   ''' file and the last bytes of a binary file, which is what IsValid looks for.
   ''' </summary>
   Private Const WHITE_NOISE_TAG As String = "<--White Noise-->"
   Private Const WINDOW_TYPE_HEADER As String = "WINDOW_TYPE="

   Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseDocument") 'used for logging; thread-safe

   ''' <summary>
   ''' Creates a new instance of the <see cref="WhiteNoiseDocument"/> class.
   ''' </summary>
   Public Sub New()
      ' EventData below casts the base event to WhiteNoiseEvent. That cast succeeds only
      ' because this constructor always passes one.
      MyBase.New(New WhiteNoiseEvent())

   End Sub

   ''' <summary>
   ''' Gets a reference to our event data specialization.
   ''' </summary>
   ''' <remarks>Makes our code easier to read.</remarks>
   Private Shadows ReadOnly Property EventData As WhiteNoiseEvent
      Get
         Return CType(MyBase.EventData, WhiteNoiseEvent)
      End Get
   End Property

   ''' <summary>
   ''' White Noise Response Properties
   ''' </summary>
   ''' <returns>White Noise Response Properties</returns>
   ''' <remarks></remarks>
   Public ReadOnly Property Properties() As WhiteNoiseResponseProperties
      Get
         Return EventData.Properties
      End Get
   End Property

   ''' <summary>
   ''' the raw data collection
   ''' </summary>
   ''' <returns></returns>
   Public ReadOnly Property RawDataCollection() As Dictionary(Of Integer, ICollection(Of Double))
      Get
         Return EventData.RawDataCollection
      End Get
   End Property


   ''' <summary>
   ''' Returns true if the file is a white noise response document file.
   ''' </summary>
   ''' <param name="fileNameAndPath">the file name and path.</param>
   ''' <returns>true if valid otherwise false</returns>
   ''' <remarks></remarks>
   Public Shared Function IsValid(fileNameAndPath As String) As Boolean
      Dim rtnVal As Boolean = False
      Dim fileType As String = Path.GetExtension(fileNameAndPath).ToLowerInvariant()

      If fileType = ".txt" Then
         Using reader As StreamReader = New StreamReader(fileNameAndPath)
            Dim tag As String = String.Empty
            ' The reader has not read anything yet, so moving the base stream here sets where
            ' the first ReadLine starts.
            reader.BaseStream.Position = reader.BaseStream.Length '    last position

            ' The save always ends with a blank line and then the 17-character tag, so the tag
            ' line falls inside the last 40 bytes. A file shorter than 40 bytes is read from
            ' its start.
            reader.BaseStream.Position = Math.Max(0L, reader.BaseStream.Position - 40) ' 40 characters before end of file
            ' The first line read may be partial. Only the last complete line is kept and
            ' compared.
            Do Until reader.EndOfStream
               tag = reader.ReadLine
            Loop
            rtnVal = tag = WHITE_NOISE_TAG
         End Using
      Else
         Using fs As FileStream = File.Open(fileNameAndPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim ar As Archive = New Archive(fs, ArchiveOp.Load)
            ' The tag is all ASCII, so this is 17 bytes.
            Dim byteCount As Integer = StringUtils.UTF8StringToByteArray(WHITE_NOISE_TAG).Count
            ' VB sizes arrays by their upper bound, so this holds exactly byteCount bytes.
            Dim tccByteArray(byteCount - 1) As Byte

            ' Serialize writes the tag bytes last, so they sit at the very end of a binary
            ' file.
            ar.BaseStream.Position = ar.BaseStream.Length - byteCount  ' read last characters in the file
            ar.Read(tccByteArray, byteCount)
            rtnVal = StringUtils.ConvertUTF8ArrayToString(tccByteArray) = WHITE_NOISE_TAG
         End Using
      End If

      Return rtnVal
   End Function

   ''' <summary>
   ''' add the data to the definite time selected in the white noise response properties
   ''' </summary>
   ''' <param name="data"></param>
   ''' <remarks></remarks>
   Public Sub AddChannelData(data As IEnumerable(Of IEnumerable(Of FrequencyResponseValue)))
      EventData.AddChannelData(data)
   End Sub

   ''' <summary>
   ''' Initializes the white noise response properties
   ''' </summary>
   ''' <param name="properties"></param>
   ''' <remarks></remarks>
   Public Sub Initialize(properties As WhiteNoiseResponseProperties)
      EventData.Initialize(properties)
   End Sub

   ''' <summary>
   ''' Opens the document in the text file format.
   ''' </summary>
   ''' <param name="fileNameAndPath">The name and path of the file to read.</param>
   Protected Overrides Sub OpenTextFile(fileNameAndPath As String)
      Using log.VerboseCall
         ' The event data reads its own part of the file first. The white noise properties
         ' follow after the first tag line.
         EventData.OpenTextFile(fileNameAndPath)

         Using reader As StreamReader = New StreamReader(fileNameAndPath)
            Dim line As String = reader.ReadLine()

            Do Until line Is Nothing
               ' The first tag opens the property block. ParseProperties stops at the blank
               ' line, so the closing tag is never reached.
               If Not String.IsNullOrWhiteSpace(line) AndAlso (line = WHITE_NOISE_TAG) Then
                  ParseProperties(reader)
                  Exit Do
               Else
                  line = reader.ReadLine()
               End If
            Loop
         End Using
         ' The second transfer function flag is not stored in the text file. It is rebuilt from
         ' the SSE_CONFIG assignment, so this must run after the event data has loaded its
         ' inputs.
         InitializeSecondTransferFunctionEnabledProperty()
      End Using
   End Sub

   ''' <summary>
   ''' Writes the data to a text file.
   ''' </summary>
   ''' <param name="fileNameAndPath">The name and path of the data to a file.</param>
   ''' <remarks></remarks>
   Protected Overrides Sub SaveTextFile(fileNameAndPath As String)
      Using log.VerboseCall
         EventData.SaveTextFile(fileNameAndPath)

         ' Opened in append mode so the properties follow the event data that was just written.
         Using writer = New StreamWriter(fileNameAndPath, True)
            writer.WriteLine()

            writer.WriteLine(WHITE_NOISE_TAG)
            writer.Write(FOURIER_SAMPLE_SIZE_HEADER)
            writer.WriteLine(Properties.FourierSampleSize)
            writer.Write(FOURIER_STEP_SIZE_HEADER)
            writer.WriteLine(Properties.FourierStepSize)
            writer.Write(WINDOW_TYPE_HEADER)
            ' Written by enum name and read back with Enum.Parse. Renaming a WindowType member
            ' makes older text files fail to load.
            writer.WriteLine([Enum].GetName(GetType(WhiteNoiseResponseProperties.WindowType), Properties.FourierWindowType))
            writer.Write(FREQUENCY_RANGE_ENABLED_HEADER)
            writer.WriteLine(Properties.FrequencyRangeEnabled)
            writer.Write(FREQUENCY_RANGE_MIN_HEADER)
            writer.WriteLine(Properties.FrequencyRangeMin)
            writer.Write(FREQUENCY_RANGE_MAX_HEADER)
            writer.WriteLine(Properties.FrequencyRangeMax)
            writer.Write(MEDIAN_FILTER_ENABLED_HEADER)
            writer.WriteLine(Properties.MedianFilterEnabled)
            writer.Write(MEDIAN_FILTER_WINDOW_SIZE_HEADER)
            writer.WriteLine(Properties.MedianFilterWindowSize)
            writer.Write(NORMALIZE_PHASES_HEADER)
            writer.WriteLine(Properties.NormalizePhase)
            writer.Write(SAMPLE_COUNT_HEADER)
            writer.WriteLine(Properties.SampleCount)
            writer.Write(SAMPLE_RATE_HEADER)
            writer.WriteLine(Properties.SampleRateHz)
            writer.Write(OUTPUT_SAMPLE_RATE_HEADER)
            writer.WriteLine(Properties.NoiseSampleRateHz)
            writer.Write(SIGMA_HEADER)
            writer.WriteLine(Properties.NoiseSigma)
            writer.Write(OUTPUT_FILTER_ENABLE)
            writer.WriteLine(Properties.OutputFilterEnabled)
            writer.Write(OUTPUT_FILTER_TIME_CONSTANT)
            writer.WriteLine(Properties.OutputFilterTimeConstant)

            ' The blank line ends the ParseProperties loop. The trailing tag is what IsValid
            ' finds near the end of the file.
            writer.WriteLine()
            writer.WriteLine(WHITE_NOISE_TAG)
         End Using
      End Using
   End Sub

   ''' <summary>
   ''' Serializes the contents of the package.
   ''' </summary>
   ''' <param name="ar">The archive holding the object's contents during serialization.x</param>
   ''' <remarks>This method is called during both document storing and loading. When storing your package, put the root package contents 1st so that your package
   ''' Is available. Then save children packages To Do your package.
   ''' Version 1 is the 1st version of the serialized info.</remarks>
   Friend Overrides Sub Serialize(ar As Archive)
      Using log.VerboseCall
         ' Base data goes first in both directions so the stream order is the same on load and
         ' store.
         Call MyBase.Serialize(ar) ' First element must be a call to super.
         Dim DocVersNum As Short
         Dim WindowType As Integer

         If ar.IsStoring Then ' Storing data - e.g. writing to archive.
            ar.Write(CURRENT_VERSION_NUM) ' ALWAYS write the current version number
            ' The read order below must match this write order field for field. In this format
            ' the window type comes after NoiseSigma, not in its text-file position.
            ar.Write(Properties.FourierSampleSize)
            ar.Write(Properties.FourierStepSize)
            ar.Write(Properties.FrequencyRangeEnabled)
            ar.Write(Properties.FrequencyRangeMin)
            ar.Write(Properties.FrequencyRangeMax)
            ar.Write(Properties.MedianFilterEnabled)
            ar.Write(Properties.MedianFilterWindowSize)
            ar.Write(Properties.NormalizePhase)
            ar.Write(Properties.SampleCount)
            ar.Write(Properties.SampleRateHz)
            ar.Write(Properties.NoiseSampleRateHz)
            ar.Write(Properties.NoiseSigma)
            ' Stored as the numeric enum value. Binary files therefore depend on the WindowType
            ' values, not on their names.
            ar.Write(CInt(Properties.FourierWindowType))
            ar.Write(Properties.OutputFilterEnabled)
            ar.Write(Properties.OutputFilterTimeConstant)
            ' The tag is written but never read back on load. It exists only for IsValid's
            ' check at the end of the file.
            Dim tag As Byte() = StringUtils.UTF8StringToByteArray(WHITE_NOISE_TAG)
            ar.Write(tag)
         Else ' Loading data - e.g. reading from archive.
            ' Uses local variables in case loaded data won't deserialize.
            ar.Read(DocVersNum)
            ' Any other version leaves the properties unchanged, with only a warning logged.
            ' The archive is then left just past the version number.
            If DocVersNum = CURRENT_VERSION_NUM Then
               ' This is the current version, just continue.

               ar.Read(Properties.FourierSampleSize)
               ar.Read(Properties.FourierStepSize)
               ar.Read(Properties.FrequencyRangeEnabled)
               ar.Read(Properties.FrequencyRangeMin)
               ar.Read(Properties.FrequencyRangeMax)
               ar.Read(Properties.MedianFilterEnabled)
               ar.Read(Properties.MedianFilterWindowSize)
               ar.Read(Properties.NormalizePhase)
               ar.Read(Properties.SampleCount)
               ar.Read(Properties.SampleRateHz)
               ar.Read(Properties.NoiseSampleRateHz)
               ar.Read(Properties.NoiseSigma)
               ' Read into an Integer local because the property has the enum type.
               ar.Read(WindowType)
               Properties.FourierWindowType = WindowType
               ar.Read(Properties.OutputFilterEnabled)
               ar.Read(Properties.OutputFilterTimeConstant)
               ' Rebuild the second transfer function flag from the input assignments, the same
               ' way the text load does.
               Call InitializeSecondTransferFunctionEnabledProperty()
            Else
               log.WarnFormat("version number does not match.  expected: {0}.  received: {1}",
                              CURRENT_VERSION_NUM, DocVersNum)
            End If
         End If
      End Using
   End Sub


   ''' <summary>
   ''' helper function that attempts to find whether any channel was triggered based on the SSE_CONFIG.
   ''' </summary>
   ''' <remarks>this is necessary because during initialization, the second transfer function is disabled 
   ''' this will go throught the inputNames and search for SSE_CONFIG.  When it finds SSE_CONFIG, that means the 
   ''' output analog is triggering.  The assigned input will the be saved to the SecondTransferFunctionInputIndexAssigned
   ''' </remarks>
   Private Sub InitializeSecondTransferFunctionEnabledProperty()
      ' Inputs without SSE_CONFIG leave SecondTransferFunctionEnabled untouched. If SSE_CONFIG
      ' appears more than once, the last match decides.
      For index = 0 To Me.EventData.InputNames.Count - 1
         If Me.EventData.InputNames(index) = "SSE_CONFIG" Then
            Dim sseconfig As UInt32 = Me.EventData.InputAssignments(index)
            ' Only bit 1 matters. For example, an assignment of 3 gives 3 And 2 = 2, which is
            ' nonzero, so True. An assignment of 1 gives 0, so False.
            Properties.SecondTransferFunctionEnabled = sseconfig And &H2UI
         End If
      Next
   End Sub


   ''' <summary>
   ''' Used by open text file to parse properties from the text file.
   ''' </summary>
   ''' <param name="reader">a reader</param>
   ''' <returns>true if loading was successfuly</returns>
   Private Function ParseProperties(reader As StreamReader) As Boolean
      Dim rtnVal As Boolean
      Using log.VerboseCall()
         Dim line As String = reader.ReadLine()
         ' The block ends at the first blank line or at the end of the file.
         While Not String.IsNullOrWhiteSpace(line)
            ' A value that itself contains "=" is cut at that point, since only element 1 is
            ' used.
            Dim nameValuePair = line.Split(New Char() {"="c})
            ' Lines without "=" are skipped. Unknown names fall through the Select Case
            ' unchanged.
            If nameValuePair.Count > 1 Then
               Dim name As String = nameValuePair(0) & "="
               Select Case name
                  Case FOURIER_SAMPLE_SIZE_HEADER
                     ' A value that does not convert makes CType throw, and the exception
                     ' leaves OpenTextFile.
                     Properties.FourierSampleSize = CType(nameValuePair(1), Integer)
                  Case FOURIER_STEP_SIZE_HEADER
                     Properties.FourierStepSize = CType(nameValuePair(1), Integer)
                  Case FREQUENCY_RANGE_ENABLED_HEADER
                     Properties.FrequencyRangeEnabled = CType(nameValuePair(1), Boolean)
                  Case FREQUENCY_RANGE_MAX_HEADER
                     Properties.FrequencyRangeMax = CType(nameValuePair(1), Double)
                  Case FREQUENCY_RANGE_MIN_HEADER
                     Properties.FrequencyRangeMin = CType(nameValuePair(1), Double)
                  Case MEDIAN_FILTER_ENABLED_HEADER
                     Properties.MedianFilterEnabled = CType(nameValuePair(1), Boolean)
                  Case MEDIAN_FILTER_WINDOW_SIZE_HEADER
                     Properties.MedianFilterWindowSize = CType(nameValuePair(1), Integer)
                  Case NORMALIZE_PHASES_HEADER
                     Properties.NormalizePhase = CType(nameValuePair(1), Boolean)
                  Case OUTPUT_FILTER_ENABLE
                     Properties.OutputFilterEnabled = CType(nameValuePair(1), Boolean)
                  Case OUTPUT_FILTER_TIME_CONSTANT
                     Properties.OutputFilterTimeConstant = CType(nameValuePair(1), Double)
                  Case OUTPUT_SAMPLE_RATE_HEADER
                     Properties.NoiseSampleRateHz = CType(nameValuePair(1), Double)
                  Case SAMPLE_COUNT_HEADER
                     Properties.SampleCount = CType(nameValuePair(1), Integer)
                  Case SAMPLE_RATE_HEADER
                     Properties.SampleRateHz = CType(nameValuePair(1), Double)
                  Case SIGMA_HEADER
                     Properties.NoiseSigma = CType(nameValuePair(1), Double)
                  Case WINDOW_TYPE_HEADER
                     log.VerboseFormat("{0} = {1}", nameValuePair(0), nameValuePair(1))
                     ' Enum.Parse is case-sensitive here and throws on an unknown name.
                     Properties.FourierWindowType = CType([Enum].Parse(GetType(WhiteNoiseResponseProperties.WindowType), nameValuePair(1)), Integer)
               End Select
            End If
            line = reader.ReadLine
         End While
         rtnVal = True
      End Using
      Return rtnVal
   End Function

End Class
