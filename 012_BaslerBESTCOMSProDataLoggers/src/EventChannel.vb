Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization

''' <summary>
''' One recorded channel of an event: its names, display color and scale, and its samples.
''' Serialize stores the description; SerializeChannelData stores the samples.
''' </summary>
Public Class EventChannel
    Implements IEventChannel

    ''' <summary>
    ''' Serialize writes this number ahead of the description. The loading branch reads it into a
    ''' local and then reads the same fields in the same order.
    ''' </summary>
    Private Const CURRENT_VERSION_NUM As Short = 1

    ''' <summary>
    ''' Holds the samples in the order Add received them. ChannelData returns this list itself
    ''' rather than a copy, so callers enumerating it see later Adds and loads.
    ''' </summary>
    Private ReadOnly _data As New List(Of Single)

    Public ReadOnly Property AssignedBlockName As String = String.Empty Implements IEventChannel.AssignedBlockName

    Public ReadOnly Property AssignedOutputName As String = String.Empty Implements IEventChannel.AssignedOutputName

    Public ReadOnly Property ChannelData As IEnumerable(Of Single) Implements IEventChannel.ChannelData
        Get
            Return _data
        End Get
    End Property

    Public ReadOnly Property ChannelName As String = String.Empty Implements IEventChannel.ChannelName

    Public Property Color As Color Implements IEventChannel.Color

    ''' <summary>
    ''' MinValue and MaxValue change only in UpdateMinMax. Add and SerializeChannelData leave them
    ''' as they were, so call UpdateMinMax after filling the samples.
    ''' </summary>
    Public ReadOnly Property MaxValue As Single Implements IEventChannel.MaxValue

    Public ReadOnly Property MinValue As Single Implements IEventChannel.MinValue

    Public Property VerticalScale As Single = 1.0F Implements IEventChannel.VerticalScale

    Public Property Visible As Boolean = True Implements IEventChannel.Visible

    Friend Sub Add(ByVal value As Single)
        _data.Add(value)
    End Sub

    Friend Sub SetChannelNames(ByVal name As String, ByVal blockName As String, ByVal outputName As String)
        _ChannelName = name
        _AssignedBlockName = blockName
        _AssignedOutputName = outputName
    End Sub

    ''' <summary>
    ''' Sets MinValue and MaxValue from the samples; both are 0 when there are none.
    ''' </summary>
    Friend Sub UpdateMinMax()
        ' The Count test is needed because LINQ Min and Max throw on an empty sequence. For
        ' example, samples 2.5, -1 and 4 give MinValue -1 and MaxValue 4.
        _MinValue = If(_data.Count > 0, _data.Min(), 0.0F)
        _MaxValue = If(_data.Count > 0, _data.Max(), 0.0F)
    End Sub

    ''' <summary>
    ''' The storing and loading branches must list the same fields in the same order, because the
    ''' archive is read back by position. The order is version, the three names, the colour as one
    ''' ARGB Integer, Visible, then VerticalScale.
    ''' </summary>
    Friend Overridable Sub Serialize(ByVal ar As Archive)
        If ar.IsStoring() Then
            ar.Write(CURRENT_VERSION_NUM)
            ar.Write(ChannelName)
            ar.Write(AssignedBlockName)
            ar.Write(AssignedOutputName)
            ar.Write(Color.ToArgb())
            ar.Write(Visible)
            ar.Write(VerticalScale)
        Else
            Dim version As Short
            Dim argb As Integer
            ar.Read(version)
            ar.Read(_ChannelName)
            ar.Read(_AssignedBlockName)
            ar.Read(_AssignedOutputName)
            ar.Read(argb)
            ' Color is assigned through its property. The read-only values are loaded straight
            ' into their backing fields.
            Color = Color.FromArgb(argb)
            ar.Read(_Visible)
            ar.Read(_VerticalScale)
        End If
    End Sub

    ''' <summary>
    ''' The sample count, then one Single per sample. Loading replaces the samples.
    ''' </summary>
    Friend Sub SerializeChannelData(ByVal ar As Archive)
        If ar.IsStoring() Then
            ' The count goes first so loading knows how many Singles follow. For example, three
            ' samples are stored as the Integer 3 followed by three Singles.
            ar.Write(_data.Count)
            For Each value As Single In _data
                ar.Write(value)
            Next
        Else
            Dim count As Integer
            ar.Read(count)
            _data.Clear()
            ' A stored count of 0 adds nothing, which leaves the channel empty after the Clear.
            For i As Integer = 1 To count
                _data.Add(ar.Read(Of Single)())
            Next
        End If
    End Sub

End Class
