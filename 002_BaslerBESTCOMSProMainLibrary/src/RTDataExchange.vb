' Maps integer keys to WinForms controls and pushes sampled values into them. A worker fills
' RTData.Value or RTData.Values, then calls UpdateControl, UpdateControls or UpdateControlByIndex.
' Each of these sends a mapping to its own DataEx delegate, or to DataExchange when DataEx is
' Nothing. DataExchange marshals onto the control's UI thread, and DataExchange_ThreadSafe then
' writes text, appends a ZGphPoint batch to a ZedGraph curve, or steps a ProgressBar. The Gph* and
' ProgressBar fields are shared by every mapping of one instance, so all its graphs use the same
' curve name and window rules.
Imports System.Drawing
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Imports ZedGraph

Public Class RTDataNameValue
    Public Name As String
    Public Value As String
End Class
''' <summary>
''' One mapping. Value is the string for TextBox, Label and ProgressBar controls, and Values is the
''' List(Of ZGphPoint) batch for a ZedGraph control.
''' </summary>
Public Class RTData
    Public Key As Integer
    Public Label As String
    Public Value As String
    ''' <summary>
    ''' Composite format applied to CDbl(Value); for example "{0:F1}" turns "2.36" into "2.4". When
    ''' empty, Value is shown as is.
    ''' </summary>
    Public Fmt As String = String.Empty
    Public Values As Object
    Public Ctrl As Object
    Public UserObject As Object
    Public DataEx As DataExchangeDelegate = Nothing
End Class

Public Class RTDataExchange

    Public Event EvtLastXChanged(ByVal xval As Single)

    ''' <summary>
    ''' The graph curve we'll update
    ''' </summary>
    ''' <remarks></remarks>
    Public GphCurveName As String = "curve"
    Public GphSymbolType As ZedGraph.SymbolType = SymbolType.Default
    Public GphCurveColor As Color = Color.Black
    Public GphOptionAppendPoints As Boolean = True      ' Append v. Replace curve points
    Public GphAutoScroll As Boolean = True ' auto scroll
    Public GphResetIfValuesAreNothing As Boolean = True ' what happens when we are given nothing for values
    ''' <summary>
    ''' Point count above which a batch is trimmed back off the curve's front after it is added; 0
    ''' turns the check off.
    ''' </summary>
    Public GphMovingWindowSize As Integer = 0           ' when we reach this point size cut
    Public GphMovingWindowCutSize As Integer = 0        ' when we reach rollover , cut this many points from curve
    ''' <summary>
    ''' Once the curve's last X reaches this value, the curve is passed to NormalizePointsToZero and
    ''' EvtLastXChanged fires; 0 or less turns this off.
    ''' </summary>
    Public GphResetToZeroAfterXValue As Integer = -1
    Public GphResetWindowSize As Single = 100


    ''' <summary>
    ''' When True, a step that reaches Maximum wraps the bar back to Minimum instead of holding it
    ''' at Maximum.
    ''' </summary>
    Public ProgressBarOptionAutoReset As Boolean = False

    ''' <summary>
    ''' Mappings in the order they were added. AddMapping accepts duplicate keys, but FindByKey only
    ''' ever returns the first match.
    ''' </summary>
    Private _rtmdata As New List(Of RTData)

    Public Function RTMDataCount() As Integer
        Return _rtmdata.Count
    End Function

    ''' <summary>
    ''' Returns the live list itself, so callers that edit it change this instance's mappings.
    ''' </summary>
    Public Function RTMData() As List(Of RTData)
        Return _rtmdata
    End Function

    Public Function FindByKey(ByVal key As Integer) As RTData
        Return _rtmdata.Find(Function(s As RTData) s.Key = key)
    End Function

    Public Sub Clear()
        _rtmdata.Clear()
    End Sub

    ' Non-GPH update DataEx type
    Public Sub AddMapping(ByVal key As Integer, ByVal ctl As Object, Optional ByVal fmt As String = "")
        Dim item As New RTData() With {.Key = key, .Ctrl = ctl, .DataEx = Nothing, .Fmt = fmt}
        _rtmdata.Add(item)
    End Sub

    Public Sub AddMapping(ByVal key As Integer, ByVal ctl As Object, ByVal usrObj As Object, Optional ByVal fmt As String = "")
        Dim item As New RTData() With {.Key = key, .Ctrl = ctl, .UserObject = usrObj, .DataEx = Nothing, .Fmt = fmt}
        _rtmdata.Add(item)
    End Sub

    Public Sub AddMapping(ByVal key As Integer, ByVal ctl As Object, ByVal usrObj As Object, ByVal dEx As DataExchangeDelegate, Optional ByVal fmt As String = "")
        Dim item As New RTData() With {.Key = key, .Ctrl = ctl, .UserObject = usrObj, .DataEx = dEx, .Fmt = fmt}
        _rtmdata.Add(item)
    End Sub

    ''' <summary>
    ''' An index outside 0 to RTMDataCount() - 1 throws from List.Item.
    ''' </summary>
    Public Overridable Function UpdateControlByIndex(ByVal idx As Integer) As Boolean
        Dim mapping = _rtmdata.Item(idx)
        If (mapping.DataEx Is Nothing) Then
            Me.DataExchange(mapping)
        Else
            mapping.DataEx.Invoke(mapping)
        End If
    End Function

    ''' <summary>
    ''' The key must be mapped; otherwise mapping is Nothing and reading DataEx throws.
    ''' </summary>
    Public Overridable Function UpdateControl(ByVal key As Integer) As Boolean
        Dim mapping = Me.FindByKey(key)
        If (mapping.DataEx Is Nothing) Then
            Me.DataExchange(mapping)
        Else
            mapping.DataEx.Invoke(mapping)
        End If
    End Function

    Public Overridable Function UpdateControls() As Boolean
        For Each mapping As RTData In _rtmdata
            If (mapping.DataEx Is Nothing) Then
                Me.DataExchange(mapping)

            Else
                mapping.DataEx.Invoke(mapping)
            End If
        Next
    End Function

    ''' <summary>
    ''' Standard Dataexchange routine
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks>Only use this version if dataex is nothing for a specific control</remarks>
    Public Sub DataExchange(ByVal data As RTData)
        ' Only Control instances are marshalled. Control.Invoke blocks the worker thread until the
        ' UI thread re-enters this Sub, where InvokeRequired is False.
        If (TypeOf data.Ctrl Is Control) Then
            Dim c As Control = data.Ctrl
            If (c.InvokeRequired) Then
                c.Invoke(New DataExchangeDelegate(AddressOf DataExchange), New Object() {data})
                Return
            End If
        End If
        DataExchange_ThreadSafe(data)
    End Sub

    ''' <summary>
    ''' Standard Dataexchange routine
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub DataExchange_ThreadSafe(ByVal Data As RTData)

        ' The type checks are separate Ifs rather than ElseIf. Refresh repaints at once instead of
        ' waiting for the message loop, which matters while a worker thread keeps feeding values.
        If (TypeOf Data.Ctrl Is TextBox) Then
            Dim c As TextBox = Data.Ctrl
            If (String.IsNullOrEmpty(Data.Fmt)) Then
                c.Text = Data.Value
            Else
                ' CDbl parses with the current culture; for example Fmt "{0:F2}" with Value
                ' "3.14159" shows "3.14".
                c.Text = String.Format(Data.Fmt, CDbl(Data.Value))
            End If
            c.Refresh()
        End If

        If (TypeOf Data.Ctrl Is System.Windows.Forms.Label) Then
            Dim c As System.Windows.Forms.Label = Data.Ctrl
            If (String.IsNullOrEmpty(Data.Fmt)) Then
                c.Text = Data.Value
            Else
                c.Text = String.Format(Data.Fmt, CDbl(Data.Value))
            End If

            c.Refresh()
        End If


        If (TypeOf Data.Ctrl Is ZedGraph.ZedGraphControl) Then
            Dim bResetWindow As Boolean = False

            Dim ctl As ZedGraph.ZedGraphControl = CType(Data.Ctrl, ZedGraph.ZedGraphControl)

            ' A Nothing batch either clears the graph and sets X to 0 through GphResetWindowSize
            ' (0 to 100 by default), or is skipped.
            If (GphResetIfValuesAreNothing = True) Then
                If (Data.Values Is Nothing) Then
                    ZGphUtils.Clear(ctl, True, True)
                    ' reset to 0 values 
                    ZGphUtils.SetXMinMax(ctl, 0, GphResetWindowSize)
                    Return
                End If
            Else
                ' value is nothing no points are added
                If (Data.Values Is Nothing) Then
                    Return
                End If
            End If

            If (ctl Is Nothing) Then
                Return
            End If


            ' Replace mode removes the curve before drawing, so the curve keeps only the latest
            ' batch.
            If (GphOptionAppendPoints = False) Then
                ZGphUtils.RemoveCurve(ctl, Me.GphCurveName)
            End If


            ' CType throws unless Values is a List(Of ZGphPoint). In replace mode an empty batch
            ' returns after the curve has already been removed.
            Dim batch As List(Of ZGphPoint) = CType(Data.Values, List(Of ZGphPoint))
            If (batch.Count = 0) Then Return

            ' The count is read before adding. For example, with a window of 100, a curve of 105
            ' points and a batch of 10, the curve grows to 115 and then its first 10 points are
            ' trimmed, leaving 105.
            If (GphMovingWindowSize > 0) Then
                Dim crv As ZedGraph.CurveItem = ZGphUtils.FindCurve(ctl, GphCurveName)
                If (crv IsNot Nothing) Then
                    If (crv.Points.Count > GphMovingWindowSize) Then
                        bResetWindow = True
                    End If
                End If
            End If


            ZGphUtils.Line.AddPoints(ctl, batch, Me.GphCurveName, Me.GphCurveColor, Me.GphSymbolType, 0)

            ' UPDATE LINE TO BE CURRENT COLOR
            ZGphUtils.Line.SetColor(ctl, Me.GphCurveName, Me.GphCurveColor)
            ZGphUtils.Refresh(ctl)

            If GphAutoScroll Then
                ' The view follows the X of this batch's last point.
                ZGphUtils.AutoScrollX(ctl, batch.Item(batch.Count - 1).X)
            End If

            ZGphUtils.Refresh(ctl)

            If (bResetWindow = True) Then
                ZGphUtils.Line.TrimPointsBeginning(ctl, Me.GphCurveName, batch.Count)
                ZGphUtils.Refresh(ctl)
            End If

            If (GphResetToZeroAfterXValue > 0) Then
                Dim crv As ZedGraph.CurveItem = ZGphUtils.FindCurve(ctl, GphCurveName)
                If (crv IsNot Nothing) Then
                    ' The event carries the last X as read after NormalizePointsToZero has run,
                    ' not the X that triggered it.
                    If (crv.Points.Item(crv.Points.Count - 1).X >= GphResetToZeroAfterXValue) Then
                        ZGphUtils.Line.NormalizePointsToZero(ctl, Me.GphCurveName)
                        RaiseEvent EvtLastXChanged(CSng(crv.Points.Item(crv.Points.Count - 1).X))
                    End If
                End If
            End If
        End If

        If (TypeOf Data.Ctrl Is ProgressBar) Then
            If (Data.Value IsNot Nothing) Then
                Dim c As ProgressBar = Data.Ctrl
                ' Value is a step added to the current position, not an absolute position. For
                ' example, with Minimum 0, Maximum 100, current value 95 and Value "10", the sum
                ' is 105: auto-reset sets the bar to 0, otherwise it stays at 100.
                Dim newValue As Integer = c.Value + CInt(Data.Value)
                If (newValue < c.Minimum) Then
                    c.Value = c.Minimum
                    Return
                End If
                ' Landing exactly on Maximum also enters this branch, so with auto-reset a step
                ' never leaves the bar at Maximum.
                If newValue >= c.Maximum Then
                    If Me.ProgressBarOptionAutoReset Then
                        c.Value = c.Minimum
                        Return
                    End If
                    c.Value = c.Maximum
                    Return
                End If
                c.Value = newValue
            End If
        End If


    End Sub

End Class
