''' <summary>
''' ZGphDataReader loads tab-separated X/Y points from a text file and hands them out in consecutive
''' chunks through GetData. A cursor tracks the position and wraps to the start once the points run
''' out. PtsAnalysisUtils holds stateless searches over point lists that find a rising step, the
''' highest point, a backward drop below a level, and a steady window reached by scanning backward.
''' FindStepInfoR chains the last two searches.
''' </summary>
Friend Class ZGphDataReader

    ''' <summary>
    ''' Init appends to this list without clearing it, so loading twice concatenates the files.
    ''' </summary>
    Private pts As List(Of Utilities.ZGphPoint)
    Private nextIndex As Integer

    Public Sub New()
        pts = New List(Of Utilities.ZGphPoint)
    End Sub

    Public ReadOnly Property Points As List(Of Utilities.ZGphPoint)
        Get
            Return pts
        End Get
    End Property

    ''' <summary>
    ''' A name without ":" is treated as relative to the assembly's folder. Lines without a tab are
    ''' ignored, and only the first two columns are read. On an exception a message box is shown and
    ''' the function returns the Boolean default, False.
    ''' </summary>
    Public Function Init(ByVal filename As String) As Boolean
        Try
            If Not filename.Contains(":") Then filename = ResolveFileName(filename)
            Dim lines() As String
            lines = System.IO.File.ReadAllLines(filename)
            Dim startRead As Integer = 0
            For Each line In lines
                If startRead = 0 Then
                    startRead += 1
                    'skip firt line (header) 
                Else
                    If Not String.IsNullOrEmpty(line) Then
                        If line.Contains(vbTab) Then
                            Dim arr() As String = Split(line, vbTab)
                            ' CSng parses with the current culture's number format.
                            pts.Add(New Utilities.ZGphPoint(CSng(arr(0)), CSng(arr(1))))
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox(ex)
        End Try

    End Function

    ''' <summary>
    ''' The Replace removes the "file:\" prefix left from the URI form of CodeBase.
    ''' </summary>
    Public Function ResolveFileName(ByVal filename As String) As String
        Return System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).Replace("file:\", String.Empty) &
               "\" & filename
    End Function

    ''' <summary>
    ''' The chunk that reaches the end returns False even though it added points, and it resets the
    ''' cursor; with 15 points and size 10, the first call adds 0..10 and returns True, and the
    ''' second adds 11..14 and returns False.
    ''' </summary>
    Public Function GetData(ByVal datapts As List(Of Utilities.ZGphPoint), ByVal xSampleSize As Integer) As Boolean
        Try

            ' The upper bound is inclusive, so one call adds up to xSampleSize + 1 points. For
            ' example, nextIndex = 0, size 10 and 100 points add indices 0..10 and leave nextIndex at 11.
            For ix = nextIndex To Math.Min(nextIndex + xSampleSize, pts.Count - 1)
                datapts.Add(pts(ix))
                nextIndex += 1
            Next

            If nextIndex >= pts.Count Then
                nextIndex = 0
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Sub Reset()
        nextIndex = 0
    End Sub

End Class


''' <summary>
''' Holds only Shared members, and the private constructor prevents instances.
''' </summary>
Friend NotInheritable Class PtsAnalysisUtils

    Private Sub New()
    End Sub


    ''' <summary>
    ''' The trigger is relative to the Y at xStart; with Y 1.0 and threshold 0.5, the first Y above
    ''' 1.5 at index 8 gives 7. The result is -1 when no point exceeds the trigger.
    ''' </summary>
    Public Shared Function FindStepBeginning(ByVal pts As List(Of Utilities.ZGphPoint), ByVal xStart As Integer, ByVal threshold As Single) As Integer

        Dim previousY As Single = pts(xStart).Y
        Dim triggerY As Single = previousY + threshold
        For ix = xStart To pts.Count - 1
            If pts(ix).Y > triggerY Then
                Return ix - 1
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Returns 0 when both the drop and a steady window are found, 1 with no drop, 2 with a drop
    ''' but no steady window, and -1 on an exception. FindDropR moves the local xStart to the drop
    ''' index, so the steady-state search starts there.
    ''' </summary>
    Public Shared Function FindStepInfoR(ByVal pts As List(Of Utilities.ZGphPoint), ByVal xStart As Integer, ByRef xSteadyState As Integer, ByVal steadyStatesampleSize As Integer, ByVal steadyStateTolerance As Single, ByVal dropThreshold As Single) As Integer

        Try
            If FindDropR(pts, xStart, dropThreshold) Then
                If FindSteadyStateR(pts, xStart, xSteadyState, steadyStatesampleSize, steadyStateTolerance) Then
                    Return 0
                Else
                    Return 2
                End If
            Else
                Return 1
            End If
        Catch ex As Exception
            Return -1
        End Try

    End Function


    ''' <summary>
    ''' Strict &gt; keeps the first highest point; the result is False, with xStart unchanged, for
    ''' an empty list or when all Y are at or below -1.
    ''' </summary>
    Public Shared Function FindPeak(ByVal pts As List(Of Utilities.ZGphPoint), ByRef xStart As Integer) As Boolean
        Dim Peak As Single = -1
        Dim ix As Integer

        For Each pt In pts
            If pt.Y > Peak Then
                Peak = pt.Y
                xStart = ix
            End If
            ix += 1
        Next

        Return (Peak > -1)
    End Function
    ''' <summary>
    ''' Scans from xStart back toward 0 for the first Y below the absolute dropThreshold, and moves
    ''' xStart to that index.
    ''' </summary>
    Public Shared Function FindDropR(ByVal pts As List(Of Utilities.ZGphPoint), ByRef xStart As Integer, ByVal dropThreshold As Single) As Boolean

        Dim previousY As Single = pts(xStart).Y
        For ix = xStart To 0 Step -1
            If pts(ix).Y < dropThreshold Then
                xStart = ix
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Scanning backward, each ix counts the points in the window ix down to ix - sampleSize + 1
    ''' that lie strictly within tolerance of pts(ix).Y. With sampleSize 3 and tolerance 0.1, Y
    ''' values of 2.0, 2.05 and 1.97 at indexes 20, 19 and 18 give xSteadyState = 20. Windows cut
    ''' short at index 0 can never reach the full count.
    ''' </summary>
    Private Shared Function FindSteadyStateR(ByVal pts As List(Of Utilities.ZGphPoint), ByRef xStart As Integer, ByRef xSteadyState As Integer, ByVal sampleSize As Integer, ByVal steadyStateTolerance As Single) As Boolean

        Dim Ypluserror As Single
        Dim Yminuserror As Single
        Try
            For ix = xStart To 0 Step -1
                Ypluserror = pts(ix).Y + steadyStateTolerance
                Yminuserror = pts(ix).Y - steadyStateTolerance
                Dim count As Integer = 0
                For zx = ix To Math.Max(ix - sampleSize + 1, 0) Step -1
                    If pts(zx).Y < Ypluserror AndAlso pts(zx).Y > Yminuserror Then count += 1
                Next
                If count = sampleSize Then
                    xSteadyState = ix : Return True
                End If
            Next
        Catch ex As Exception
        End Try

        Return False
    End Function
End Class
