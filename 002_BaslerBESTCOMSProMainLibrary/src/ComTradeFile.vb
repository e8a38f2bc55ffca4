Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Channel Name,Phase Identifier,Circuit Component Being Monitored,Unit,Multiplier (scaling factor),Offset Added, Skew (µs),Minimum Value,Maximum Value,Primary Voltage,Secondary Voltage,Primary or Secondary Scaling Factors
''' </summary>
Public Class ComTradeFile
    ''' <summary>
    ''' Only the trailing extension is removed, not other occurrences of its text. For
    ''' example, "fault.cfg" becomes "fault" plus ext, so the .hdr, .cfg and .dat files share
    ''' one base name.
    ''' </summary>
    Protected Shared Function SetExtension(ByVal filename As String, ByVal ext As String) As String
        Dim currentExt = IO.Path.GetExtension(filename)
        If Not String.IsNullOrEmpty(currentExt) Then filename = filename.Substring(0, filename.Length - currentExt.Length)
        Return filename & ext
    End Function
    Public Class Header

        ''' <summary>
        ''' The constructor is private, so Header is used only through its shared Save.
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' The file starts with a fixed title line, then one key, tab, value line for each
        ''' dictionary entry, in the dictionary's enumeration order. StreamWriter overwrites any
        ''' existing file.
        ''' </summary>
        Public Shared Function Save(ByVal filename As String, ByVal namevalues As Dictionary(Of String, String)) As Boolean
            Try
                filename = ComTradeFile.SetExtension(filename, ".hdr")
                Using sw As New IO.StreamWriter(filename)
                    sw.WriteLine("COMTRADE HEADER REPORT")
                    For Each kvp As KeyValuePair(Of String, String) In namevalues
                        sw.WriteLine(kvp.Key & vbTab & kvp.Value)
                    Next
                End Using
                Return True
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)
            End Try
            Return False
        End Function
    End Class
    ''' <summary>
    ''' Channel Name,Phase Identifier,Circuit Component Being Monitored,Unit,Multiplier (scaling factor),Offset Added, Skew (µs),Minimum Value,Maximum Value,Primary Voltage,Secondary Voltage,Primary or Secondary Scaling Factors
    ''' </summary>
    Public Class ConfigChannel
        ''' <summary>
        ''' Config.Save writes these public fields directly into one .cfg channel line; the
        ''' nc-prefixed fields are copied as the text given.
        ''' </summary>
        Public Units As String
        Public Name As String
        Public Multiplier As Double = 1
        Public MaxValue As Double = 0
        Public MinValue As Double = 0
        Public PointCount As Integer = 0
        Public ChannelTypeAnalog As Boolean = True
        Public ChannelTypeDigital As Boolean = False
        Public VoltageCurrentTransformerRatioPrimary As Integer = 1
        Public VoltageCurrentTransformerRatioSecondary As Integer = 2
        Public PrimarySecondaryScalingFactor As String = "S"
        Public ncPhaseIdentifier As String = String.Empty
        Public ncCircuitComponentBeingMonitored As String = String.Empty
        Public ncOffsetAddress As String = String.Empty
        Public ncSkew As String = String.Empty

        ''' <summary>
        ''' Picks a power of ten so that the largest absolute value, divided by it, fits in an
        ''' Int16. Example: min -50 and max 120 give absmax 120; 32767/120 ≈ 273.1, Log10 ≈ 2.44,
        ''' floor 2, so the multiplier is 0.01 and 120 is stored as 12000. For absmax 50000 the
        ''' ratio is 0.655, Log10 ≈ -0.18, floor -1, so the multiplier is 10 and 50000 is stored as
        ''' 5000.
        ''' </summary>
        Public Shared Function CalcMultipler(ByVal min As Double, ByVal max As Double) As Double
            Dim absmax = Math.Max(Math.Abs(min), Math.Abs(max))
            'value needs to be between -32768 and 32767
            Return Math.Pow(10, -Math.Floor(Math.Log10(32767 / absmax)))
        End Function
    End Class
    Public Class Config
        Public ComTradeStandardYear As String = "1999"
        Private _SampleRateSec As Single = 0
        Public SampleRateHz As Single = 0

        Public LineFrequency As String = "60"
        Public ControllerName As String = String.Empty
        Public PointCount As Integer = 0
        Public DataDate As Date = Date.Now
        Public FileType As String = "BINARY"
        ''' <summary>
        ''' Written as the last .cfg line; Data.Save divides each timestamp step by this factor.
        ''' </summary>
        Public TimeStampFactor As Integer
        ''' <summary>
        ''' Config.Save fills this with one entry per channel, in list order; Data.Save reads it by
        ''' channel index.
        ''' </summary>
        Public ChannelMutipliers As New List(Of Double)

        ''' <summary>
        ''' This is the sample interval in seconds. Setting it also sets SampleRateHz to its
        ''' inverse, so 0.001 s gives 1000 Hz, and a Single 0 gives infinity. Setting SampleRateHz
        ''' directly leaves SampleRateSec unchanged.
        ''' </summary>
        Public Property SampleRateSec As Single
            Get
                Return _SampleRateSec
            End Get
            Set(ByVal value As Single)
                _SampleRateSec = value
                SampleRateHz = 1 / _SampleRateSec
            End Set
        End Property

        Public ChannelCount As Integer

        ''' <summary>
        ''' Chooses the factor from the recording length sampleRateInSec × ptCount, rounded by CInt:
        ''' below 2000 gives 1, below 2,000,000 gives 1000, and anything else gives 1000000.
        ''' Example: 0.001 × 5000 = 5 gives 1, and 0.001 × 3,000,000 = 3000 gives 1000. Larger
        ''' factors keep the UInt32 timestamps written by Data.Save smaller.
        ''' </summary>
        Public Shared Function CalcTimeStampFactor(ByVal sampleRateInSec As Single, ByVal ptCount As Integer) As Integer
            Dim stamp As Integer = 1
            Dim total As Integer = CInt(sampleRateInSec * ptCount)
            If total < 2000 Then
                stamp = 1
            ElseIf total < 2000000 Then
                stamp = 1000
            Else
                stamp = 1000000
            End If
            Return stamp
        End Function
        Public Function Save(ByVal filename As String, ByVal cfglst As List(Of ConfigChannel)) As Boolean

            Try
                filename = ComTradeFile.SetExtension(filename, ".cfg")
                Using sw As New IO.StreamWriter(filename)
                    Dim analogText As New System.Text.StringBuilder
                    Dim analogCount As Integer = 0     'analog channels
                    Dim digitalCount As Integer = 0
                    ' Stored for the Config-based Data.Save overload.
                    ChannelCount = cfglst.Count
                    For Each ch As ConfigChannel In cfglst
                        If ch.ChannelTypeAnalog Then
                            analogCount += 1
                        End If
                        If ch.ChannelTypeDigital Then
                            digitalCount += 1
                        End If
                        ' Channel lines are numbered with analogCount, which counts the analog
                        ' channels seen so far, this one included.
                        analogText.Append(CStr(analogCount) & ",")
                        analogText.Append(ch.Name & ",")
                        analogText.Append(ch.ncPhaseIdentifier & ",")
                        analogText.Append(ch.ncCircuitComponentBeingMonitored & ",")
                        analogText.Append(ch.Units & ",")
                        analogText.Append(FormatUtils.UnsetDecimalSeparator(ch.Multiplier.ToString) & ",")
                        ChannelMutipliers.Add(ch.Multiplier)
                        analogText.Append(ch.ncOffsetAddress & ",")
                        analogText.Append(ch.ncSkew & ",")
                        ' Min and max are written in stored Int16 units, divided by the multiplier
                        ' and rounded by CInt; with a multiplier of 0.01, -50 becomes -5000. A
                        ' multiplier at or below 1e-10, including zero or a negative value, writes
                        ' 0 for both.
                        If ch.Multiplier > Math.Pow(10, -10) Then
                            analogText.Append(CStr(CInt(ch.MinValue / ch.Multiplier)) & ",")
                            analogText.Append(CStr(CInt(ch.MaxValue / ch.Multiplier)) & ",")
                        Else
                            analogText.Append("0,")
                            analogText.Append("0,")
                        End If
                        analogText.Append(CStr(ch.VoltageCurrentTransformerRatioPrimary) & ",")
                        analogText.Append(CStr(ch.VoltageCurrentTransformerRatioSecondary) & ",")
                        analogText.Append(ch.PrimarySecondaryScalingFactor)
                        analogText.AppendLine()
                    Next

                    ' The line order is: station line; total channel count with the analog (A) and
                    ' digital (D) counts; the channel lines; line frequency; number of sample
                    ' rates; rate in Hz with point count; two timestamps; file type; and the
                    ' time-stamp factor.
                    sw.WriteLine("Station ID," & ControllerName & "," & ComTradeStandardYear)
                    sw.WriteLine(CStr(cfglst.Count) & "," & CStr(analogCount) & "A," & CStr(digitalCount) & "D")
                    sw.Write(analogText.ToString)
                    sw.WriteLine(LineFrequency)
                    sw.WriteLine(1) '1 sample rate only
                    ' The invariant culture keeps a period as the decimal separator, as in 1234.5,
                    ' whatever the machine's locale.
                    sw.WriteLine(SampleRateHz.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & CStr(PointCount))   'calc now

                    ' The same DataDate is written on both timestamp lines, in day/month/year
                    ' order.
                    sw.WriteLine(DataDate.ToString("dd/MM/yyyy,HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture))
                    sw.WriteLine(DataDate.ToString("dd/MM/yyyy,HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture))
                    sw.WriteLine(FileType)
                    sw.WriteLine(TimeStampFactor)
                End Using
                Return True
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)

            End Try
            Return False
        End Function
    End Class

    Public Class Data
        ''' <summary>
        ''' Return False when one channel value cannot be had; it is written as 0. Return True
        ''' with endofdata set to stop writing.
        ''' </summary>
        Public Delegate Function GetChannelDataDelegate(ByVal chl As Integer, ByVal i As Integer, ByRef datapoint As Double, ByRef endofdata As Boolean, ByVal userObject As Object) As Boolean

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Takes the channel count and multipliers from fields that Config.Save fills, so
        ''' Config.Save must be called on cfg first.
        ''' </summary>
        Public Shared Function Save(ByVal fileName As String, ByVal userObj As Object, ByVal fnGetData As GetChannelDataDelegate, ByVal cfg As Config) As Boolean
            Return Save(fileName, userObj, fnGetData, cfg.ChannelCount, cfg.SampleRateSec, cfg.TimeStampFactor, cfg.ChannelMutipliers)
        End Function
        ''' <summary>
        ''' Writes records indexed from 0 until the delegate sets endofdata. That flag is checked
        ''' after each channel call, and the loop stops at once when it is set. channelMult needs at
        ''' least channelCount entries.
        ''' </summary>
        Public Shared Function Save(ByVal fileName As String, ByVal userObj As Object, ByVal fnGetData As GetChannelDataDelegate, ByVal channelCount As Integer, sampleRateInSecs As Double, timeStampFactor As Integer, ByVal channelMult As List(Of Double)) As Boolean
            Dim endOfData As Boolean
            Dim dataPt As Double
            Dim RecIdErrors As Boolean = False    'This is redundant but useful for debugging
            Try
                fileName = ComTradeFile.SetExtension(fileName, ".dat")
                Dim debugLog As New System.Text.StringBuilder(1000)
                ' FileMode.Create replaces any existing file.
                Using fs = IO.File.Open(fileName, IO.FileMode.Create)
                    ' Only numeric values are written, so the encoding does not affect the
                    ' bytes. BinaryWriter writes little-endian. Each record is a UInt32 record
                    ' number, a UInt32 timestamp, then one Int16 per channel.
                    Using bw As New IO.BinaryWriter(fs, System.Text.Encoding.Unicode)
                        Dim i As Integer = 0
                        While True
                            Dim ptStarted As Boolean = False
                            Dim recstr As String = String.Empty
                            ' A channel whose delegate returns False is written as 0, so every
                            ' record has the same size.
                            For c As Integer = 0 To channelCount - 1
                                'read record data one point at a time
                                If Not fnGetData(c, i, dataPt, endOfData, userObj) Then
                                    'bad datapoint, written as 0 so that the record keeps its size
                                    dataPt = 0
                                End If
                                If endOfData Then Exit While
                                If Not ptStarted Then
                                    ' tfact is the time between samples in units of
                                    ' timeStampFactor microseconds, so timestamp times factor
                                    ' gives microseconds. Example: an interval of 0.001 s with
                                    ' factor 1 gives 1000 per record, so index 3 has timestamp
                                    ' 3000; with factor 1000 the step is 1 and the timestamp is 3.
                                    Dim tfact As Double = 1000000 * sampleRateInSecs / timeStampFactor
                                    Dim tsamp As UInt32 = CUInt(i * tfact)
                                    'Write the first item of the point which is the record ID 
                                    bw.Write(CUInt(i + 1))
                                    If RecIdErrors Then
                                        recstr = recstr & CUInt(i + 1) & ","
                                    End If
                                    'Write the second item, timestamp
                                    bw.Write(tsamp)
                                    If RecIdErrors Then
                                        recstr = recstr & tsamp & ","
                                    End If
                                    ptStarted = True
                                End If
                                ' Each sample is divided by its channel's multiplier and converted
                                ' with CShort, which rounds; 120 with multiplier 0.01 is written
                                ' as 12000. A result outside -32768 to 32767 throws, is logged,
                                ' and Save returns False.
                                If channelMult(c) > Math.Pow(10, -10) Then
                                    Try
                                        bw.Write(CShort(dataPt / channelMult(c)))
                                        If RecIdErrors Then
                                            recstr = recstr & CInt(CShort(dataPt / channelMult(c))) & ","
                                        End If
                                    Catch ex As Exception
                                        EventUtils.AddExceptionToEventLog(ex, False)
                                        Return False
                                    End Try
                                Else 'mult could be negative if the value param is not set
                                    bw.Write(CShort(0))
                                    If RecIdErrors Then
                                        recstr = recstr & "0,"
                                    End If
                                End If
                            Next
                            If RecIdErrors Then
                                debugLog.Append(recstr.TrimEnd(","c))
                                debugLog.AppendLine()
                            End If
                            i += 1
                        End While

                        If RecIdErrors Then
                            IO.File.WriteAllLines("c:\data.txt", Split(debugLog.ToString, vbCrLf))
                        End If
                    End Using
                End Using
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)
                Return False
            End Try
            Return True
        End Function
    End Class

End Class
