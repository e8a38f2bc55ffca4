''' <summary>
''' Pairs a gain curve with a phase curve and records whether each pair carries either of two
''' cursors. SSECurveGroupCollection keys groups by an integer id and hands out their curves and
''' display names. SetCursor1 and SetCursor2 clear a cursor flag on every stored group before
''' setting it on the one given. Lookups by name or cursor scan all stored values, and names are
''' matched against the text GetGroupName builds from the two curves' names.
''' </summary>
Friend Class SSECurveGroup

    Public Sub New(gainCurve As Curve, phaseCurve As Curve)
        _gainsCurve = gainCurve
        _phaseCurve = phaseCurve
    End Sub

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Both curves are set only by the public constructor; the private parameterless one leaves
    ''' them Nothing, so GetGroupName would throw on such an instance.
    ''' </summary>
    Private ReadOnly _gainsCurve As Curve
    Private ReadOnly _phaseCurve As Curve

    Public Property HasCursor1 As Boolean
    Public Property HasCursor2 As Boolean

    Public ReadOnly Property GainCurve As Curve
        Get
            Return _gainsCurve
        End Get
    End Property

    Public ReadOnly Property PhaseCurve As Curve
        Get
            Return _phaseCurve
        End Get
    End Property

    Public Function GetGroupName() As String
        ' With a gain curve named "Gain A" and a phase curve named "Phase A" this returns "Gain A
        ' | Phase A". TryGetGroupByName matches on exactly this text, so two groups whose curves
        ' share names cannot be told apart by name.
        Return String.Format("{0} | {1}", _gainsCurve.Name, _phaseCurve.Name)
    End Function

End Class

Friend Class SSECurveGroupCollection
    Implements IEnumerable(Of SSECurveGroup)

    Public Sub New()
    End Sub

    Private ReadOnly _list As New Dictionary(Of Integer, SSECurveGroup)

    Public Sub AddGroup(id As Integer, group As SSECurveGroup)
        ' Indexer assignment means a repeated id replaces the earlier group instead of throwing.
        Me._list(id) = group
    End Sub

    Public Sub ClearCursor1()
        For Each group In _list.Values
            group.HasCursor1 = False
        Next
    End Sub

    Public Sub ClearCursor2()
        For Each group In _list.Values
            group.HasCursor2 = False
        Next
    End Sub

    ''' <summary>
    ''' If group name exist, the group name else Nothing
    ''' </summary>
    ''' <returns>The cursor 1 group's name</returns>
    Public Function GetCursor1Name() As String
        Return (From grp In _list.Values Where grp.HasCursor1 Select grp.GetGroupName()).FirstOrDefault()
    End Function

    ''' <summary>
    ''' If group name exist, the group name else Nothing
    ''' </summary>
    ''' <returns>The cursor 2 group's name</returns>
    Public Function GetCursor2Name() As String
        Return (From grp In _list.Values Where grp.HasCursor2 Select grp.GetGroupName()).FirstOrDefault()
    End Function

    Public Function GetCursorNames() As IEnumerable(Of String)
        Return _list.Values.Select(Function(group) group.GetGroupName())
    End Function

    Public Function GetCurves() As IEnumerable(Of Curve)

        ' Curves come out two per group, gain then phase, so three groups give six curves.
        Dim curves As New List(Of Curve)
        For Each group As SSECurveGroup In Me._list.Values
            curves.Add(group.GainCurve)
            curves.Add(group.PhaseCurve)
        Next

        Return curves

    End Function

    ''' <summary>
    ''' After this call only curveGroup carries cursor 1 among the stored groups. The argument is
    ''' flagged even if it was never added, and passing Nothing throws only after every stored flag
    ''' has already been cleared.
    ''' </summary>
    Public Sub SetCursor1(curveGroup As SSECurveGroup)

        For Each group In _list.Values
            group.HasCursor1 = False
        Next
        curveGroup.HasCursor1 = True

    End Sub

    Public Sub SetCursor2(curveGroup As SSECurveGroup)

        For Each group In _list.Values
            group.HasCursor2 = False
        Next
        curveGroup.HasCursor2 = True

    End Sub

    Public Function TryGetGroupByName(groupName As String, ByRef group As SSECurveGroup) As Boolean

        ' The query is deferred, so Any and FirstOrDefault each run the scan again; when several
        ' groups match, the first one the dictionary enumerates is returned.
        Dim findGroupNamed = (From grp In _list.Values Where grp.GetGroupName() = groupName Select grp)
        Dim exists = findGroupNamed.Any()
        ' When nothing matches, group keeps whatever value the caller passed in, so callers should
        ' check the return value rather than the argument.
        If exists Then

            group = findGroupNamed.FirstOrDefault()

        End If

        Return exists

    End Function

    Public Function TryGetCursor1Group(ByRef group As SSECurveGroup) As Boolean

        ' Only one group normally carries the flag after SetCursor1, but the property is public,
        ' so several may match and the first enumerated wins.
        Dim findGroupNamed = (From grp In _list.Values Where grp.HasCursor1 Select grp)
        Dim exists = findGroupNamed.Any()
        If exists Then

            group = findGroupNamed.FirstOrDefault()

        End If

        Return exists

    End Function

    Public Function TryGetCursor2Group(ByRef group As SSECurveGroup) As Boolean

        Dim findGroupNamed = (From grp In _list.Values Where grp.HasCursor2 Select grp)
        Dim exists = findGroupNamed.Any()
        If exists Then

            group = findGroupNamed.FirstOrDefault()

        End If

        Return exists

    End Function

    Public Function GetEnumerator() As IEnumerator(Of SSECurveGroup) Implements IEnumerable(Of SSECurveGroup).GetEnumerator
        ' Enumerates the dictionary values directly, so calling AddGroup during a For Each over
        ' the collection makes the enumerator throw.
        Return Me._list.Values.GetEnumerator()
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Me._list.Values.GetEnumerator()
    End Function

End Class
