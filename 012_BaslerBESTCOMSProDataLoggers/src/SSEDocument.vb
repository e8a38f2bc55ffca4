' Holds one SSE block event for display and moves it to and from disk, either as a text file
' handled by SEBlockEvent or as a versioned binary archive. OpenDocument and SaveDocument choose
' the format from the file extension and then call OpenTextFile, SaveTextFile or Serialize.
' Serialize writes document settings, then each channel, then the event itself, and loading must
' read them back in exactly that order. Most read-only properties pass straight through to the
' wrapped event, which the constructors supply and text loading replaces. SSEEventChannel adds its
' own version number after the base channel's archived data.
Imports System.Drawing
Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

''' <summary>
''' Binary loading casts the wrapped event to BaseEvent and text saving casts it to SEBlockEvent, so
''' an event of another type makes those paths throw InvalidCastException.
''' </summary>
Friend Class SSEDocument
    Implements ISSEDocument
    Implements IDisposable

#Region "Constructors"

    Friend Sub New(eventData As IEvent)
        Me.EventType = IEventDocument.EventDataType.SSEBlockEvent
        ' The given event is kept as is; binary loading later clears and refills its channel list.
        _event = eventData
    End Sub


    Public Sub New()
        Me.EventType = IEventDocument.EventDataType.SSEBlockEvent
        ' An empty SEBlockEvent gives binary loading an event to fill; text loading replaces it
        ' with a new one anyway.
        _event = New SEBlockEvent()
    End Sub

#End Region

#Region "Fields"

    ''' <summary>
    ''' Written first in every binary archive; loading reads Comments only when the stored version
    ''' is 2 or more, so a version 1 file loads with Comments left unchanged.
    ''' </summary>
    Private Const CURRENT_VERSION_NUM As Short = 2
    ''' <summary>
    ''' The event is private, so handlers subscribe through ISSEDocument.NewEventData; OnNewData
    ''' raises it.
    ''' </summary>
    Private Event NewDataReceived As ISSEDocument.NewEventDataEventHandler Implements ISSEDocument.NewEventData

    Private _event As IEvent
    ''' <summary>
    ''' The grid size, axis limits and auto-calculate flags are only read and written by Serialize
    ''' here, which keeps them intact through a binary load and save.
    ''' </summary>
    Private _defaultGridSize As Size
    Private _autoCalcGain As Boolean
    Private _maxGain As Integer
    Private _minGain As Integer
    Private _autoCalcPhase As Boolean
    Private _maxPhase As Integer
    Private _minPhase As Integer
    Private _autoCalcFrequency As Boolean
    Private _maxFreq As Single
    Private _minFreq As Single
    ''' <summary>
    ''' Set from the archive on load only; storing writes _event.Channels.Count instead.
    ''' </summary>
    Private _channelCount As Integer

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.SSEDocument")

#End Region

#Region "Properties"

    Public ReadOnly Property BlockName As String Implements ISSEDocument.BlockName
        Get
            Return _event.BlockName
        End Get
    End Property

    Public ReadOnly Property Channels As IEnumerable(Of IEventChannel) Implements ISSEDocument.Channels
        Get
            ' Returns Nothing when there is no event, which GetChannelCount turns into zero.
            Return If(_event IsNot Nothing,
                                      _event.Channels,
                                      Nothing)
        End Get
    End Property

    Public Property Comments As String Implements ISSEDocument.Comments
    Public ReadOnly Property ControllerID As String Implements ISSEDocument.ControllerID
        Get
            ' Formats the id as eight uppercase hex digits, so 255 becomes "000000FF".
            Return _event.ControllerID.ToString("X8")
        End Get
    End Property

    Public ReadOnly Property ControllerName As String Implements ISSEDocument.ControllerName
        Get
            Return _event.ControllerName
        End Get
    End Property

    Public ReadOnly Property EndTime As Date Implements ISSEDocument.EndTime
        Get
            Return _event.EndTime
        End Get
    End Property

    Friend ReadOnly Property EventData As IEvent
        Get
            Return _event
        End Get
    End Property

    Public ReadOnly Property EventProperties As String Implements ISSEDocument.EventProperties
        Get
            Return If(_event IsNot Nothing,
                       _event.EventProperties,
                       String.Empty)
        End Get
    End Property

    Public Property EventType As IEventDocument.EventDataType Implements ISSEDocument.EventType

    Public ReadOnly Property FileName As String Implements ISSEDocument.FileName
        Get
            Return _event.FileName
        End Get
    End Property

    Public Property FileNameAndPath As String Implements ISSEDocument.FileNameAndPath

    Public ReadOnly Property PreTriggerSamples As Integer Implements ISSEDocument.PreTriggerSamples
        Get
            Return _event.PreTriggerSamples
        End Get
    End Property

    Public ReadOnly Property SampleCount As Integer Implements ISSEDocument.SampleCount
        Get
            Return _event.TotalSamples
        End Get
    End Property

    Public ReadOnly Property SampleRate As TimeSpan Implements ISSEDocument.SampleRate
        Get
            ' SampleRate, TickInterval and TickIntervalMsec always throw NotSupportedException for
            ' this document type, so callers must not read them here.
            Throw New NotSupportedException
        End Get
    End Property

    Public ReadOnly Property StartTime As Date Implements ISSEDocument.StartTime
        Get
            Return _event.StartTime
        End Get
    End Property

    Public ReadOnly Property TickInterval As TimeSpan Implements ISSEDocument.TickInterval
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public ReadOnly Property TickIntervalMsec As Double Implements ISSEDocument.TickIntervalMsec
        Get
            Throw New NotSupportedException
        End Get
    End Property

#End Region

#Region "ISSEDocument Implementation"

    Public Function GetChannelCount() As Integer Implements ISSEDocument.GetChannelCount
        ' Count is the LINQ extension on IEnumerable and may walk the whole channel sequence.
        Return If(Me.Channels IsNot Nothing, Me.Channels.Count, 0)
    End Function

    Public Sub OpenDocument(fileNameAndPath As String, Optional type As LoggerType = LoggerType.NA) Implements ISSEDocument.OpenDocument

        Using log.VerboseCall()

            ' A blank path or a file that does not exist returns silently with the document
            ' unchanged.
            If Not String.IsNullOrWhiteSpace(fileNameAndPath) AndAlso File.Exists(fileNameAndPath) Then

                ' set the file path and type
                Me.FileNameAndPath = fileNameAndPath

                ' Lowercasing lets ".TXT" take the text path too; any other extension, or none, is
                ' read as a binary archive.
                Select Case Path.GetExtension(fileNameAndPath).ToLowerInvariant()
                    Case ".txt"
                        OpenTextFile(fileNameAndPath)

                    Case Else
                        ' load binary data file
                        Using fs = File.Open(fileNameAndPath, FileMode.Open, FileAccess.Read, FileShare.Read)

                            ' load the data from the file
                            Me.Serialize(New Archive(fs, ArchiveOp.Load))

                            ' close the file
                            fs.Close()

                        End Using
                End Select

            End If

        End Using

    End Sub

    Public Sub SaveDocument(fileNameAndPath As String) Implements ISSEDocument.SaveDocument

        Using log.VerboseCall()

            ' A blank path saves nothing; saving never updates FileNameAndPath.
            If Not String.IsNullOrWhiteSpace(fileNameAndPath) Then

                ' FileMode.Create on the binary path truncates an existing file before the archive
                ' is written.
                Select Case Path.GetExtension(fileNameAndPath).ToLowerInvariant()
                    Case ".txt"
                        SaveTextFile(fileNameAndPath)

                    Case Else
                        ' create the file
                        Using fs = File.Open(fileNameAndPath, FileMode.Create)
                            ' store the data in the file
                            Me.Serialize(New Archive(fs, ArchiveOp.Store))
                            fs.Flush()
                            ' close the file
                            fs.Close()
                        End Using

                End Select

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Tells the views showing this document that its channel data has changed.
    ''' </summary>
    Public Sub OnNewData() Implements ISSEDocument.OnNewData
        RaiseEvent NewDataReceived(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Serialization"

    ''' <summary>
    ''' The binary layout is: version, event type, grid width and height, then for gain, phase and
    ''' frequency an enabled flag with max and min, then comments, channel count, each channel, and
    ''' finally the event.
    ''' </summary>
    Friend Overridable Overloads Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize

        Using log.VerboseCall()

            ar.ThrowIfNull("ar")
            If ar.IsStoring() Then
                ' Store the current object version ID
                ar.Write(CURRENT_VERSION_NUM)

                ' store the document variables		
                ar.Write(CUInt(Me.EventType))
                ar.Write(_defaultGridSize.Width)
                ar.Write(_defaultGridSize.Height)
                ' CInt(True) is -1 in Visual Basic; the loader treats any nonzero value as true,
                ' so -1 comes back as True.
                ar.Write(CInt(_autoCalcGain))
                ar.Write(_maxGain)
                ar.Write(_minGain)
                ar.Write(CInt(_autoCalcPhase))
                ar.Write(_maxPhase)
                ar.Write(_minPhase)
                ar.Write(CInt(_autoCalcFrequency))
                ar.Write(_maxFreq)
                ar.Write(_minFreq)
                ar.Write(Me.Comments)

                ' The count goes before the channels so the loader knows how many SSEEventChannel
                ' objects to read.
                ar.Write(_event.Channels.Count)

                ' now save the channel information
                For Each ch As SSEEventChannel In _event.Channels
                    ' The loop casts each channel to SSEEventChannel, so a channel of another type
                    ' throws here.
                    ch.Serialize(ar)
                Next ch

                ' The event is stored after its channels, and the load branch reads it in the same
                ' position.
                _event.Serialize(ar)

            Else ' Loading data...

                ' Retrieve the current object version ID
                Dim objectVersion As Short
                ' The version must be read before anything else because it decides whether
                ' Comments is present.
                ar.Read(objectVersion)
                Dim temp As UInteger
                ar.Read(temp)
                Me.EventType = CType(temp, IEventDocument.EventDataType)

                Dim tempWidth, tempHeight As Integer
                ar.Read(tempWidth)
                ar.Read(tempHeight)
                Me._defaultGridSize = New Size(tempWidth, tempHeight)
                Dim tempEnabled As Integer
                ar.Read(tempEnabled)

                Me._autoCalcGain = (tempEnabled <> 0)
                ar.Read(_maxGain)
                ar.Read(_minGain)

                ar.Read(tempEnabled)
                Me._autoCalcPhase = (tempEnabled <> 0)
                ar.Read(_maxPhase)
                ar.Read(_minPhase)

                ar.Read(tempEnabled)
                Me._autoCalcFrequency = (tempEnabled <> 0)
                ar.Read(_maxFreq)
                ar.Read(_minFreq)

                If objectVersion >= 2 Then
                    ar.Read(Me.Comments)
                End If

                ' read the channel information
                ar.Read(Me._channelCount)
                ' Clearing first makes loading replace the channels rather than append to them.
                DirectCast(Me._event, BaseEvent).EventChannels.Clear()
                ' A stored count of zero skips the loop and leaves the event with no channels.
                For index As Integer = 1 To _channelCount Step 1
                    Dim ch = New SSEEventChannel()
                    ch.Serialize(ar)

                    DirectCast(Me._event, BaseEvent).EventChannels.Add(ch)
                Next
                Me._event.Serialize(ar)

            End If

        End Using

    End Sub

#End Region


#Region "IDisposable Support"

    ' To detect redundant calls
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' _event is replaced before the file is read, so the earlier event data is dropped even if
    ''' reading fails.
    ''' </summary>
    Protected Overridable Sub OpenTextFile(fileNameAndPath As String)

        Using log.VerboseCall()

            ' this is a Best DSE
            ' create a new event
            _event = New SEBlockEvent()
            ' open the archive
            If CType(_event, SEBlockEvent).OpenTextFile(fileNameAndPath) Then

                ' Minimum and maximum values are refreshed only when SEBlockEvent reports that the
                ' text file was read.
                For Each ch As SSEEventChannel In _event.Channels
                    ch.UpdateMinMax()
                Next

            End If

        End Using

    End Sub

    Protected Overridable Sub SaveTextFile(fileNameAndPath As String)

        Using log.VerboseCall()

            ' save as this is a Best DSE
            CType(_event, SEBlockEvent).SaveTextFile(fileNameAndPath)

        End Using

    End Sub

#End Region

End Class

''' <summary>
''' Archives only a version number on top of the base EventChannel data.
''' </summary>
Public Class SSEEventChannel
    Inherits EventChannel

    Public Sub New()
    End Sub

    Private Const CURRENT_VERSION_NUM As Short = 1

    ''' <summary>
    ''' Base data comes first, then the version, and loading must consume them in that order to keep
    ''' the stream position aligned.
    ''' </summary>
    Friend Overrides Sub Serialize(ar As Archive)

        ' call the base class Serialize method to read in its bit
        MyBase.Serialize(ar)

        If ar.IsStoring() Then
            ' Write the current object version
            ar.Write(CURRENT_VERSION_NUM)

            ' nothing to store at this time...
        Else
            ' Reading the data from the disk into this object...

            ' loading this object version
            Dim objectVersion As Short
            ' The version is read and not otherwise used; reading it moves the stream past the
            ' value the store branch wrote.
            ar.Read(objectVersion)

        End If

    End Sub

    Friend Sub SetChannelName(name As String)
        ' Sets only the first of the three channel names and blanks the other two.
        Me.SetChannelNames(name, String.Empty, String.Empty)
    End Sub

End Class
