' Holds graph display options keyed by integer id and applies them to a ZedGraphControl. SetOption
' stores a value and appends its id to a change list. ProcessChangedItems replays only the ids on
' that list, while ProcessAllItems replays every stored key, and both empty the list afterwards.
' Ids of 1000 or more go to ProcessZedGraphItem, which handles 1001 to 1005 itself. Smaller ids go
' to the overridable ProcessItem hook for subclasses. Typed getters read values back, falling back
' to a caller-supplied default.
Imports System.ComponentModel
Imports System.Drawing
Imports ZedGraph

Public Class ZGphOptions
    Inherits Dictionary(Of Integer, Object)

    ''' <summary>
    ''' Ids are kept in the order they were set and may repeat, so an option set twice is processed
    ''' twice on the next ProcessChangedItems.
    ''' </summary>
    Protected ReadOnly Property _lstChanged() As New List(Of Integer)

    '-------------------------------------------------------------------------------
    ' public
    '-------------------------------------------------------------------------------


    'add graph control change
    Public Sub AddOption(ByVal id As ZGphOptionsEnum, ByVal val As Object)
        SetOption(id, val)
    End Sub

    'set graph option
    Public Sub SetOption(ByVal id As ZGphOptionsEnum, ByVal val As Object)
        ' The indexer overwrites any earlier value for the same id instead of throwing as Add
        ' would.
        Me(id) = val
        _lstChanged.Add(id)
    End Sub


    'remove option
    Public Sub RemoveOption(ByVal id As Integer)
        Me.Remove(id)
        ' List.Remove drops only the first occurrence, so an id set twice stays once on the change
        ' list.
        _lstChanged.Remove(id)
    End Sub


    'if item exists return true
    Public Function ItemExists(ByVal id As Integer) As Boolean
        Return Me.ContainsKey(id)
    End Function


    'return option ids that have changed
    Public Function GetChangedItems() As Integer()
        Return _lstChanged.ToArray
    End Function


    'get option value
    Public Function GetItemValue(ByVal id As Integer) As Object
        Dim val As Object = Nothing

        ' A key stored with a Nothing value also yields Nothing, so callers cannot tell it apart
        ' from a missing key.
        If TryGetValue(id, val) Then
            Return val
        Else
            Return Nothing
        End If
    End Function


    'process only changed items
    Public Overridable Sub ProcessChangedItems(ByVal gph As ZedGraphControl)
        Dim removeids As New List(Of Integer)

        ' GetChangedItems returns an array copy, so a handler may call SetOption here without
        ' breaking the loop, though those new ids are wiped by the Clear below.
        For Each itemid As Integer In GetChangedItems()
            If IsZedGraphOption(itemid) Then
                ProcessZedGraphItem(gph, itemid)
                removeids.Add(itemid)
            Else
                ProcessItem(gph, itemid)
            End If
        Next

        _lstChanged.Clear()

    End Sub


    'process all items
    Public Overridable Sub ProcessAllItems(ByVal gph As ZedGraphControl)

        ' Keys is enumerated live, so overrides of ProcessItem must not add or remove options
        ' during this loop or the enumerator throws.
        For Each itemid As Integer In Keys
            If IsZedGraphOption(itemid) Then
                ProcessZedGraphItem(gph, itemid)
            Else
                ProcessItem(gph, itemid)
            End If
        Next

        _lstChanged.Clear()
    End Sub

    'override this to do something 
    Public Overridable Sub ProcessItem(ByVal gpha As ZedGraphControl, ByVal id As Integer)

    End Sub


    'remove all changed items
    Public Sub RemoveChangedItems(ByVal removeids As List(Of Integer))

        For Each rid As Integer In removeids
            ' Each id must be on the change list: IndexOf returns -1 otherwise and RemoveAt then
            ' throws. One occurrence is removed per entry in removeids.
            _lstChanged.RemoveAt(_lstChanged.IndexOf(rid))
        Next

    End Sub


    'clear all changed items
    Public Sub ClearAllChangedItems()
        _lstChanged.Clear()
    End Sub

    '-------------------------------------------------------------------------------
    ' untility functions
    '-------------------------------------------------------------------------------


    'get options value as boolean
    Public Function IsTrue(ByVal id As Integer, Optional ByVal defVal As Boolean = False) As Boolean
        Dim val As Object = GetItemValue(id)
        If val Is Nothing Then Return defVal
        ' There is no Try here, so a value CBool cannot convert raises to the caller instead of
        ' giving defVal.
        Return CBool(val)
    End Function


    'get options value as string
    Public Function ValueString(ByVal id As Integer, Optional ByVal defVal As String = "") As String
        Dim val As Object = GetItemValue(id)
        If val Is Nothing Then Return defVal

        Try
            Return CStr(val)
        Catch ex As Exception
            Return defVal
        End Try

    End Function


    'get options value as integer
    Public Function ValueInteger(ByVal id As Integer, Optional ByVal defVal As Integer = 0) As Integer
        Dim val As Object = GetItemValue(id)
        If val Is Nothing Then Return defVal

        Try
            ' CInt rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. A non-numeric string
            ' fails and returns defVal.
            Return CInt(val)
        Catch ex As Exception
            Return defVal
        End Try
    End Function


    'get options value as single
    Public Function ValueNumeric(ByVal id As Integer, Optional ByVal defVal As Single = 0) As Single
        Dim val As Object = GetItemValue(id)
        If val Is Nothing Then Return defVal

        Try
            Return CSng(val)
        Catch ex As Exception
            Return defVal
        End Try
    End Function


    'get options value as object
    Public Function Value(ByVal id As Integer, Optional ByVal defVal As Object = Nothing) As Object
        Dim val As Object = GetItemValue(id)
        If val Is Nothing Then Return defVal

        ' No Try here: a Try around a plain Return makes Mono's JIT abort the process.
        Return val
    End Function

    '-------------------------------------------------------------------------------
    ' statics
    '-------------------------------------------------------------------------------

    'retrn true if option is a zedgraph oiption
    Public Shared Function IsZedGraphOption(ByVal id As Integer) As Boolean
        ' For example, 1003 is a ZedGraph option and 999 goes to ProcessItem. The value 1000
        ' counts as ZedGraph but matches no case below.
        Return id >= 1000
    End Function

    '------------------------------------------------------------------------
    'zedgraph changes
    '------------------------------------------------------------------------

    'process zed graph changed
    Public Overridable Sub ProcessZedGraphItem(ByVal gph As ZedGraphControl, ByVal id As Integer)

        Dim val As Object = Nothing

        ' When called from the Process methods the id is always 1000 or more. A direct call with a
        ' smaller id leaves val Nothing and falls through the Select.
        If IsZedGraphOption(id) Then
            val = GetItemValue(id)
            If val Is Nothing Then Exit Sub
        End If

        Try

            Select Case id


                Case 1001 'back color
                    Dim clr As Color = Color.Black

                    Try
                        ' If val is not a boxed Color, the error is logged and the background
                        ' falls back to black.
                        clr = CType(val, Color)
                    Catch ex As Exception
                        EventUtils.AddExceptionToEventLog(ex, True)
                    End Try

                    SetBackgroundColor(gph, clr)

                Case 1002 'show grid
                    ShowGrid(gph, CBool(val))

                Case 1003 'show points
                    DisplayDataPoints(gph, CBool(val))


                Case 1004 'connect lines
                    ' The integer is passed where a ZGphUtils.Line.LineType is expected, so stored
                    ' values must match that enum's numbers.
                    SetConnecingLines(gph, CInt(val))

                Case 1005 'display point values
                    gph.IsShowPointValues = CBool(val)


            End Select


        Catch ex As Exception
            ' Errors are logged and not rethrown, so one bad option does not stop the caller's
            ' loop over the remaining ids.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

    'set background color for graph
    Public Overridable Sub SetBackgroundColor(ByVal gph As ZedGraphControl, ByVal clr As Color)
        ZGphUtils.FormatGraph(gph, clr, Nothing)
    End Sub


    'show grid
    Public Overridable Sub ShowGrid(ByVal gph As ZedGraphControl, ByVal show As Boolean)
        If show Then
            CType(gph.GraphPane.XAxis, Axis).MajorGrid.IsVisible = True
            CType(gph.GraphPane.YAxis, Axis).MajorGrid.IsVisible = True
        Else
            CType(gph.GraphPane.XAxis, Axis).MajorGrid.IsVisible = False
            CType(gph.GraphPane.YAxis, Axis).MajorGrid.IsVisible = False
        End If

        ' Toggling grid visibility has no visible effect until the graph is refreshed.
        ZGphUtils.Refresh(gph)
    End Sub


    'show datapoints
    Public Overridable Sub DisplayDataPoints(ByVal gph As ZedGraphControl, ByVal show As Boolean)
        'points
        If show Then
            For Each curve As CurveItem In gph.GraphPane.CurveList
                ' Curves are addressed by their Tag converted to a string, so each curve's Tag
                ' must identify it to SetSymbol.
                ZGphUtils.Line.SetSymbol(gph, CStr(curve.Tag), SymbolType.Circle)
            Next
        Else
            ZGphUtils.Line.HideAllSymbols(gph)
        End If

        ZGphUtils.Line.Refresh(gph)
    End Sub

    'show connecting lines
    Public Overridable Sub SetConnecingLines(ByVal gph As ZedGraphControl, ByVal linetype As ZGphUtils.Line.LineType)
        Try
            For Each curve As CurveItem In ZGphUtils.GetCurveList(gph, True)
                ZGphUtils.Line.SetType(gph, curve, linetype)
            Next

            ZGphUtils.Refresh(gph)

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub


End Class
