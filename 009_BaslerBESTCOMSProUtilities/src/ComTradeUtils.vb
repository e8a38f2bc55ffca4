Imports System.IO
Imports System.Text

''' <summary>
''' Class that handles interface to ComTrade Data.  ComTrade format according to IEC60255-24_P3.pdf 
''' 'Common Format for Transient Data Exchange'
''' </summary>
Public NotInheritable Class ComTradeUtils

#Region "Member Variables"

    ''' <summary>
    ''' Base file name.
    ''' </summary>
    Private _baseFileName As String
    ''' <summary>
    ''' Header information - from other smaller classes.
    ''' </summary>
    Private _hdrInfo As New Generic.Dictionary(Of String, String)

#End Region

#Region "Constructor"

    Public Sub New(ByVal fileName As String)
        _baseFileName = fileName
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Replace any given extension with the new one.
    ''' </summary>
    ''' <param name="filename">Name of file</param>
    ''' <param name="ext">New extension</param>
    ''' <returns>String containing the new file name</returns>
    Protected Shared Function SetExtension(ByVal filename As String, ByVal ext As String) As String
        ' Path.GetExtension returns only the last extension with its dot, so "rec.dat" with ext
        ' ".cfg" becomes "rec" + ".cfg" = "rec.cfg", "a.b.dat" becomes "a.b.cfg", and a name with
        ' no extension just gets ext appended.
        Dim prevExt As String = System.IO.Path.GetExtension(filename)
        If Not String.IsNullOrEmpty(prevExt) Then
            filename = filename.Substring(0, filename.Length - prevExt.Length)
        End If
        filename += ext
        Return filename
    End Function

#End Region

#Region "Header- Nested Class"

    ''' <summary>
    ''' Nested class
    ''' File extension = .hdr
    ''' </summary>
    Public NotInheritable Class HeaderFile

#Region "Constructor"


        ''' <summary>
        ''' The constructor is private, so HeaderFile is used only through its Shared Save method.
        ''' </summary>
        Private Sub New()
        End Sub

#End Region


#Region "Save"

        ''' <summary>
        ''' Writes the .hdr file as a fixed title line, then one line per dictionary entry with key
        ''' and value separated by a tab, in the dictionary's enumeration order. An existing file of
        ''' that name is overwritten. Any exception, including one from a Nothing dictionary, is
        ''' passed to EventUtils.AddExceptionToEventLog and becomes a False result.
        ''' </summary>
        Public Shared Function Save(ByVal filename As String, ByVal namevalues As Generic.Dictionary(Of String, String)) As Boolean
            Try
                filename = ComTradeUtils.SetExtension(filename, ".hdr")
                Using sw As StreamWriter = New StreamWriter(filename)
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

#End Region

    End Class

#End Region

#Region "Configuration- Nested Classes"

    ''' <summary>
    ''' Holds one channel's line of the .cfg file. ConfigFile.Save reads every field here and copies
    ''' Multiplier into the list that DataFile.Save divides samples by.
    ''' </summary>
    Public NotInheritable Class ConfigChannel

#Region "Member Variables"

        Public Units As String
        Public Name As String
        ''' <summary>
        ''' Multiplier is the value of one raw Int16 step, so a sample is stored as value /
        ''' Multiplier. A Multiplier at or below 1E-10 makes both save methods write zeros instead
        ''' of dividing.
        ''' </summary>
        Public Multiplier As Double = 1
        Public MaxValue As Double = 0
        Public MinValue As Double = 0
        Public PointCount As Integer = 0

        Public ChannelTypeAnalog As Boolean = True
        Public ChannelTypeDigital As Boolean = False
        Public VoltageCurrentTransformerRatioPrimary As Integer = 1
        Public VoltageCurrentTransformerRatioSecondary As Integer = 2
        Public PrimarySecondaryScalingFactor As String = "S"  ' S=Secondary; P=Primary

#End Region

#Region "Public Methods"


        ''' <summary>
        ''' Picks the power of ten that lets the larger of |min| and |max| fit in an Int16 once
        ''' divided by it. For min -50 and max 200: 32767 / 200 = 163.8, Log10 = 2.21, floor 2, so
        ''' the result is 10^-2 = 0.01 and 200 is stored as 20000. For a range of 100000: 32767 /
        ''' 100000 = 0.33, Log10 = -0.48, floor -1, so the result is 10 and 100000 is stored as
        ''' 10000. If both inputs are 0, the quotient is infinity and the result is 0.
        ''' </summary>
        Public Shared Function CalcMultipler(ByVal min As Double, ByVal max As Double) As Double
            Dim maxAbs As Double = Math.Max(Math.Abs(min), Math.Abs(max))
            Return Math.Pow(10, -Math.Floor(Math.Log10(Int16.MaxValue / maxAbs)))
        End Function

        Public ncPhaseIdentifier As String = String.Empty
        Public ncCircuitComponentBeingMonitored As String = String.Empty
        Public ncOffsetAddress As String = String.Empty
        Public ncSkew As String = String.Empty ' Decimal (NCHAR-delimited) value of the time interval between two successive circuit cycles (in microseconds) divided by the number of samples per cycle.

#End Region

    End Class


    ''' <summary>
    ''' Fill the public fields, then call Save before DataFile.Save(fileName, userObj, fnGetData,
    ''' cfg). Save is what sets ChannelCount and ChannelMutipliers, and the data writer reads both.
    ''' </summary>
    Public NotInheritable Class ConfigFile

#Region "Member Variables"

        Public ComTradeStandardYear As String = "1999"
        ' 1 Samples  per second (Hz assumes 1 point per 1 sec*100)
        ' 2 Points per second (Hz assumes 2 point per 1 sec)
        ' 3 KHz ( assumes 3 points per 1/1000 second*100)
        ' 4 KHz (assumes 4 points per 1/1000 second)
        Private _SampleRateSec As Single = 0.0
        ''' <summary>
        ''' The SampleRateSec setter keeps this in step. Writing SampleRateHz directly does not
        ''' change SampleRateSec, and DataFile.Save takes its time stamps from SampleRateSec.
        ''' </summary>
        Public SampleRateHz As Single = 0.0
        Public LineFrequency As String = "60" 'Default to 60.
        Public ControllerName As String = String.Empty
        Public PointCount As Integer = 0
        Public DataDate As DateTime
        Public FileType As String = "BINARY"    '' Can also be specified as "ASCII",  ASCII is not supported at this time.
        ''' <summary>
        ''' Divisor for the microsecond time stamps in the .dat file, also written as the last .cfg
        ''' line. Save does not compute it, and it must be non-zero before DataFile.Save. With the
        ''' default 0 the microsecond step is infinite, the first time stamp conversion throws, and
        ''' the save returns False.
        ''' </summary>
        Public TimeStampFactor As Integer
        Public ChannelMutipliers As New Generic.List(Of Double)
        Public ChannelCount As Integer

#End Region

#Region "Constructor"

        Public Sub New()
            DataDate = Date.Now
        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Sample period in seconds. Setting it also calculates the sample rate in Hz (SampleRateHz).
        ''' </summary>
        Public Property SampleRateSec() As Single
            Get
                Return _SampleRateSec
            End Get
            Set(ByVal value As Single)
                _SampleRateSec = value
                ' This is Single arithmetic, so 0.001 gives 1000 Hz and 0 gives positive infinity
                ' rather than an exception.
                SampleRateHz = 1 / _SampleRateSec
            End Set
        End Property

#End Region

#Region "Public Methods"


        ''' <summary>
        ''' Multiplies the two arguments, rounds the product to Integer, and chooses 1 below 2000,
        ''' 1000 below 2,000,000, and 1,000,000 otherwise. For 0.5 and 10000 the product is 5000,
        ''' which falls in the middle band, so the result is 1000.
        ''' </summary>
        Public Shared Function CalcTimeStampFactor(ByVal sampleRateInSec As Single, ByVal ptCount As Integer) As Integer
            Dim timeStampFactor As Integer = 1
            Dim pointsPerSec As Integer = CInt(sampleRateInSec * ptCount)
            If pointsPerSec < 2000 Then
                timeStampFactor = 1
            ElseIf pointsPerSec < 2000000 Then
                timeStampFactor = 1000
            Else
                timeStampFactor = 1000000
            End If
            Return timeStampFactor
        End Function

        Public Function Save(ByVal filename As String,
                             ByVal cfglst As Generic.List(Of ComTradeUtils.ConfigChannel)) As Boolean
            Try
                filename = ComTradeUtils.SetExtension(filename, ".cfg")
                Using sw As StreamWriter = New StreamWriter(filename)
                    Dim chText As New StringBuilder
                    Dim analogChannels As Integer = 0
                    Dim digitalChannels As Integer = 0
                    ' ChannelCount is recorded here so DataFile.Save loops over exactly the
                    ' channels listed in this file.
                    Me.ChannelCount = cfglst.Count
                    ' Each channel line is built in memory first, because the analog and digital
                    ' totals on the second line are known only after the loop.
                    For Each cfg As ConfigChannel In cfglst
                        If cfg.ChannelTypeAnalog Then analogChannels += 1
                        If cfg.ChannelTypeDigital Then digitalChannels += 1
                        ' The leading field is the running analog count, so all-analog channels
                        ' are numbered 1, 2, 3 and so on.
                        chText.Append(analogChannels & ",")
                        chText.Append(cfg.Name & ",")
                        chText.Append(cfg.ncPhaseIdentifier & ",")
                        chText.Append(cfg.ncCircuitComponentBeingMonitored & ",")
                        chText.Append(cfg.Units & ",")
                        chText.Append(FormatUtils.UnsetDecimalSeparator(CStr(cfg.Multiplier)) & ",")
                        ' Multipliers are appended in channel order, and the list is not cleared
                        ' here. DataFile.Save expects index c to hold channel c.
                        Me.ChannelMutipliers.Add(cfg.Multiplier)
                        chText.Append(cfg.ncOffsetAddress & ",")
                        chText.Append(cfg.ncSkew & ",")
                        ' Min and max are written in raw Int16 units, so MinValue -50 with
                        ' Multiplier 0.01 gives -5000. A Multiplier at or below 1E-10, such as the
                        ' 0 that CalcMultipler returns for a zero range, writes 0,0 instead of
                        ' dividing.
                        If cfg.Multiplier > 0.0000000001 Then
                            chText.Append(CInt(cfg.MinValue / cfg.Multiplier) & ",")
                            chText.Append(CInt(cfg.MaxValue / cfg.Multiplier) & ",")
                        Else
                            chText.Append(0 & ",")
                            chText.Append(0 & ",")
                        End If
                        chText.Append(cfg.VoltageCurrentTransformerRatioPrimary & ",")
                        chText.Append(cfg.VoltageCurrentTransformerRatioSecondary & ",")
                        chText.Append(cfg.PrimarySecondaryScalingFactor)
                        chText.AppendLine()
                    Next
                    sw.WriteLine("Station ID," & Me.ControllerName & "," & Me.ComTradeStandardYear)
                    ' This is the channel totals line; for example, three analog channels give
                    ' "3,3A,0D".
                    sw.WriteLine(cfglst.Count & "," & analogChannels & "A," & digitalChannels & "D")
                    sw.Write(chText.ToString)
                    ' Line Frequency, Nominal Frequency, Number of Groups, etc...
                    sw.WriteLine(Me.LineFrequency)
                    ' A single sampling-rate entry follows, with the rate in Hz and the last
                    ' sample number on the next line.
                    sw.WriteLine(1)
                    ' Invariant culture keeps '.' as the decimal separator whatever the machine's
                    ' locale.
                    sw.WriteLine(Me.SampleRateHz.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Me.PointCount)
                    ' DataDate is written twice, as the first-sample and trigger time stamps, in
                    ' day/month/year order with milliseconds.
                    sw.WriteLine(Me.DataDate.ToString("dd/MM/yyyy,HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture))
                    sw.WriteLine(Me.DataDate.ToString("dd/MM/yyyy,HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture))
                    sw.WriteLine(Me.FileType)
                    sw.WriteLine(Me.TimeStampFactor)
                End Using
                Return True
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)
            End Try
            Return False
        End Function

#End Region


    End Class
#End Region

#Region "Data File - Nested Class"

    ''' <summary>
    ''' Writes the binary .dat file. Construction is blocked, so all use goes through the Shared
    ''' Save overloads.
    ''' </summary>
    Public NotInheritable Class DataFile

#Region "Constructor"

        Private Sub New()
        End Sub

#End Region

#Region "Save Methods"

        ''' <summary>
        ''' Writes one little-endian Int32 per table row, counting 1, 2, 3 and so on, without
        ''' reading any column values. The Unicode encoding has no effect because no strings are
        ''' written.
        ''' </summary>
        Public Shared Function Save(ByVal fileName As String, ByVal dt As DataTable) As Boolean
            Dim index As Integer
            Try
                fileName = ComTradeUtils.SetExtension(fileName, ".dat")
                index = 0
                Using file As Stream = IO.File.Open(fileName, FileMode.Create)
                    Using writer As BinaryWriter = New BinaryWriter(file, System.Text.Encoding.Unicode)
                        For Each dr As DataRow In dt.Rows
                            index += 1  ' Needed for readability of the data file.
                            writer.Write(index)
                        Next
                    End Using
                End Using
                Return True
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' The callback fills datapoint for channel chl at sample i and sets endofdata. Returning
        ''' False means it has no value, and 0 is written instead. endofdata is passed ByRef from a
        ''' variable that is not reset between calls, so the callback must set it on each call.
        ''' </summary>
        Public Delegate Function GetChannelDataDelegate(ByVal chl As Integer, ByVal i As Integer, ByRef datapoint As Double, ByRef endofdata As Boolean, ByVal userObject As Object) As Boolean
        Public Shared Function Save(ByVal fileName As String, ByVal userObj As Object, ByVal fnGetData As GetChannelDataDelegate, ByVal cfg As ConfigFile) As Boolean
            ' Unpacks the ConfigFile fields that ConfigFile.Save filled in; SampleRateSec widens
            ' from Single to Double here.
            Return Save(fileName, userObj, fnGetData, cfg.ChannelCount, cfg.SampleRateSec, cfg.TimeStampFactor, cfg.ChannelMutipliers)
        End Function

        ''' <summary>
        ''' Asks the callback for sample 0 on every channel, then sample 1, and so on until it
        ''' reports end of data. Each record is a UInt32 sample number starting at 1, then a UInt32
        ''' time stamp, then one Int16 per channel, all little-endian.
        ''' </summary>
        Private Shared Function Save(ByVal fileName As String, _
                                     ByVal userObj As Object, _
                                     ByVal fnGetData As GetChannelDataDelegate, _
                                     ByVal channelCount As Integer, _
                                     ByVal sampleRateInSecs As Double, _
                                     ByVal timeStampFactor As Integer, _
                                     ByVal channelMult As Generic.List(Of Double)) As Boolean
            Dim isEndOfData As Boolean, pt As Double
            Dim writeDebug As Boolean = False
            Try
                fileName = ComTradeUtils.SetExtension(fileName, ".dat")
                Dim debugLines As New StringBuilder(1000)
                Using file As Stream = IO.File.Open(fileName, FileMode.Create)
                    Using writer As BinaryWriter = New BinaryWriter(file, System.Text.Encoding.Unicode)
                        Dim index As Integer = 0
                        Do
                            Dim dataGenerated As Boolean = False
                            Dim debugL As String = String.Empty
                            For c As Integer = 0 To channelCount - 1
                                ' A value the callback cannot give is written as 0, so every record keeps its size.
                                If Not fnGetData(c, index, pt, isEndOfData, userObj) Then pt = 0
                                If isEndOfData Then
                                    Exit Do
                                Else
                                    ' The sample number and time stamp are written only once per
                                    ' record, just before its first channel value.
                                    If dataGenerated = False Then
                                        ' The time stamp is index × sample period in microseconds
                                        ' ÷ timeStampFactor. With a 0.001 s period and factor 1,
                                        ' sample 3 gets 3000; with factor 1000 it gets 3. CUInt
                                        ' throws once the product passes UInt32.MaxValue, and the
                                        ' outer Catch then returns False.
                                        Dim usec As Double = (1000000.0 * sampleRateInSecs) / timeStampFactor
                                        Dim timestamp As UInt32 = CUInt(index * usec)
                                        writer.Write(CType(index + 1, UInt32))
                                        If writeDebug Then debugL &= CType(index + 1, UInt32) & ","
                                        writer.Write(timestamp)
                                        If writeDebug Then debugL &= timestamp & ","
                                        dataGenerated = True
                                    End If
                                    ' Stores pt in raw units: 123.456 with multiplier 0.01 is
                                    ' 12345.6, which rounds to 12346. A quotient outside
                                    ' -32768..32767 makes CType throw OverflowException. That
                                    ' exception is logged and ends the save with False, leaving
                                    ' the file with the records already written.
                                    If channelMult(c) > 0.0000000001 Then
                                        Try
                                            writer.Write(CType(pt / channelMult(c), Int16))
                                            If writeDebug Then debugL &= CType(pt / channelMult(c), Int16) & ","
                                        Catch ex As Exception
                                            EventUtils.AddExceptionToEventLog(ex, False)
                                            Return False
                                        End Try
                                    Else
                                        writer.Write(CType(0, Int16))
                                        If writeDebug Then debugL &= 0 & ","
                                    End If
                                End If
                            Next
                            If writeDebug Then
                                debugLines.Append(debugL.TrimEnd(","c))
                                debugLines.AppendLine()
                            End If
                            index += 1
                        Loop
                        If writeDebug Then
                            IO.File.WriteAllLines("c:\data.txt", Split(debugLines.ToString, vbCrLf))
                        End If
                    End Using
                End Using

            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)
                Return False
            End Try
            Return True
        End Function

#End Region


    End Class

#End Region


End Class
