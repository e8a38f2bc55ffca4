' Runs an auto-tune swarm analysis as a background worker and shows its progress in data-exchange
' entries that are looked up by the ids given to the constructor. DoWork configures the
' AutoTuneSwarmAnalysis, hands it the input points and calls Analyze once per iteration. The loop
' stops early on an interruption request or when the analysis's Aborted flag is set. Every fifth
' DataAnalyzed notification, Swarm_DataAnalyzed pulls two result series and turns sample indexes
' into X values using the sample rate and offset. It also writes the iteration, estimation index,
' best values and progress into the data-exchange entries and refreshes the controls. The outcome
' is reported once through SwarmAnalysisComplete.
Imports System.Drawing

Friend Class RealTimeWorker_SwarmAnalysis
    Inherits MainLibrary.RealTimeWorker

    ''' <summary>
    ''' Raised once per DoWork run, with the final status and error message, or with InternalError
    ''' and the exception message if DoWork throws.
    ''' </summary>
    Public Event SwarmAnalysisComplete(ByVal status As Integer, ByVal msg As String)

    Private _iteration As Integer = 0
    Private _pts As List(Of Utilities.ZGphPoint)
    Private _dataEx As MainLibrary.RTDataExchange
    ''' <summary>
    ''' Declared WithEvents so that Swarm_DataAnalyzed receives the DataAnalyzed events raised while
    ''' Analyze runs.
    ''' </summary>
    Private WithEvents _atSwarm As AutoTuneSwarmAnalysis = New AutoTuneSwarmAnalysis
    ''' <summary>
    ''' These ids are keys for _dataEx.FindByKey; only _idResultsTe is checked and skipped when
    ''' negative, and the others are looked up unconditionally.
    ''' </summary>
    Private _idGph1 As Integer
    Private _idGph2 As Integer
    Private _idIteration As Integer
    Private _idEstIdx As Integer
    Private _idResultsTdo As Integer
    Private _idResultsTe As Integer
    Private _idProgress As Integer
    ''' <summary>
    ''' Spacing between samples on the X axis: sample index ix becomes X = ix * _sampleRate.
    ''' </summary>
    Private _sampleRate As Single
    Private _kg As Single
    Private _vTargetSS As Single
    Private _numiterations As Integer
    ''' <summary>
    ''' Offset counted in samples; ApplyOffset multiplies it by _sampleRate before adding it to X.
    ''' </summary>
    Private _xoffset As Integer
    Private _exciterType As ATExciterType
    Private _vrZero As Single


    Public Property SwarmStatus As Integer

    Public Property SwarmErrorMsg As String

    Public Shared Function SwarmCurveName() As String
        Return "swarmcurve"
    End Function

    Public ReadOnly Property AtSwarm As AutoTuneSwarmAnalysis
        Get
            Return _atSwarm
        End Get
    End Property

    ''' <summary>
    ''' Only sets the flag; DoWork sees it after the current Analyze call returns and then reports
    ''' Aborted.
    ''' </summary>
    Public Sub Abort()
        If _atSwarm IsNot Nothing Then
            _atSwarm.Aborted = True
        End If
    End Sub
    ''' <summary>
    ''' Only stores the settings; no analysis work starts until DoWork runs.
    ''' </summary>
    Public Sub New(ByVal dEx As MainLibrary.RTDataExchange, ByVal pts As List(Of Utilities.ZGphPoint), ByVal idGph1 As Integer, ByVal idGph2 As Integer, ByVal idIteration As Integer, ByVal idEstIdx As Integer, ByVal idResultsTe As Integer, ByVal idResultsTdo As Integer, ByVal idProgress As Integer, ByVal sampleRate As Single, ByVal kg As Single, ByVal vTargetSS As Single, ByVal numiterations As Integer, ByVal xoffset As Integer, ByVal exciterType As ATExciterType, ByVal vrZero As Single)
        _numiterations = numiterations
        _kg = kg
        _vTargetSS = vTargetSS
        _idGph1 = idGph1
        _idGph2 = idGph2
        _idIteration = idIteration
        _idEstIdx = idEstIdx
        _idResultsTdo = idResultsTdo
        _idResultsTe = idResultsTe
        _idProgress = idProgress
        _sampleRate = sampleRate
        _xoffset = xoffset
        _dataEx = dEx
        _pts = pts
        _exciterType = exciterType
        _vrZero = vrZero
        Me.WorkerName = "AutoTune_SwarmAnalysis"
    End Sub


    ''' <summary>
    ''' Always returns 0, so callers learn the outcome from SwarmStatus, SwarmErrorMsg and the
    ''' completion event.
    ''' </summary>
    Protected Overrides Function DoWork(objUser As Object) As Integer
        Try

            _atSwarm.VRZero = _vrZero
            _atSwarm.ExciterType = _exciterType
            _atSwarm.SetGain(_kg)
            _atSwarm.SetTargetPercent(_vTargetSS)
            Dim convertedPts = New List(Of Utilities.ZGphPoint)

            _atSwarm.SetDataPoints(_pts, convertedPts)

            'Analyze swarm
            For ix = 0 To _numiterations
                ' The loop bound is inclusive, so numiterations = 50 makes up to 51 calls,
                ' Analyze(0) through Analyze(50); interruption is checked before each call.
                If (InterruptionRequested) Then
                    ' Aborted marks an interrupted or aborted run, and InternalError marks an exception.
                    SwarmStatus = AutoTuneSwarmAnalysis.AnalysisResults.Aborted
                    Exit For
                End If

                ' Overwritten on every pass, so a run that is not stopped ends with the status of
                ' the last Analyze call.
                SwarmStatus = _atSwarm.Analyze(ix)
                ' Checked after Analyze, so an abort raised during that call replaces its returned
                ' status with Aborted.
                If _atSwarm.Aborted Then
                    SwarmStatus = AutoTuneSwarmAnalysis.AnalysisResults.Aborted
                    Exit For
                End If


            Next
            ' Read whether the loop finished or was stopped, so an aborted run still reports any
            ' message the analysis set.
            SwarmErrorMsg = _atSwarm.ErrorMsg

            RaiseEvent SwarmAnalysisComplete(SwarmStatus, SwarmErrorMsg)

        Catch ex As Exception
            ' The exception is logged and listeners are still notified, so a failure does not
            ' leave them waiting for completion.
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
            RaiseEvent SwarmAnalysisComplete(AutoTuneSwarmAnalysis.AnalysisResults.InternalError, ex.Message)
        End Try
        Return 0

    End Function
    ''' <summary>
    ''' Runs inside Analyze on the worker's thread; with the Mod 5 check, iterations 0, 5 and 10
    ''' update the display while 3 or 7 return at once.
    ''' </summary>
    Private Sub Swarm_DataAnalyzed(iteration As Integer) Handles _atSwarm.DataAnalyzed

        'Only update every 5 iterations
        If iteration Mod 5 > 0 Then
            Return
        End If
        Try
            _iteration = iteration

            For ix = 1 To 2
                Dim pts As List(Of Utilities.ZGphPoint)
                Dim idGph As Integer


                Select Case ix
                    Case 1
                        pts = GetSwarmResults(1)
                        If pts Is Nothing Then
                            Continue For
                        End If
                        idGph = _idGph1
                    Case 2
                        pts = GetSwarmResults(2)
                        If pts Is Nothing Then
                            Continue For
                        End If
                        idGph = _idGph2

                    Case Else
                        Continue For
                End Select


                Dim data = _dataEx.FindByKey(idGph)
                ' Shifts the freshly built list in place before it becomes the curve data; for
                ' example, offset 10 and rate 0.01 move every X by 0.1.
                ApplyOffset(pts, _xoffset)
                data.Values = pts
                _dataEx.GphCurveColor = Color.Blue
            Next

            _dataEx.FindByKey(_idIteration).Value = _iteration.ToString()
            _dataEx.FindByKey(_idEstIdx).Value = _atSwarm.GetEstimationIndex().ToString()
            ' A negative Te id means no Te display exists, so that result is skipped.
            If _idResultsTe >= 0 Then
                _dataEx.FindByKey(_idResultsTe).Value = _atSwarm.GetBestTe().ToString()
            End If
            _dataEx.FindByKey(_idResultsTdo).Value = _atSwarm.GetBestTpdo().ToString()
            _dataEx.FindByKey(_idProgress).Value = "1"

            ' Called once after every entry is written, so the controls show one consistent set of
            ' values.
            _dataEx.UpdateControls()

        Catch ex As Exception
            ' Errors are logged and swallowed so that a display failure does not escape into
            ' Analyze.
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
        End Try


    End Sub

    Private Function MultiplyByGain(ByVal pts As List(Of Utilities.ZGphPoint)) As List(Of Utilities.ZGphPoint)
        Dim bpts = New List(Of Utilities.ZGphPoint)
        For Each pt In pts
            Dim bpt = New Utilities.ZGphPoint(pt.X, pt.Y * _kg)
            bpts.Add(bpt)
        Next
        Return bpts
    End Function

    ''' <summary>
    ''' Builds a new list on each call from the analysis's Y series for id, placing item ix at X =
    ''' ix * _sampleRate; for example, rate 0.02 puts item 3 at X = 0.06.
    ''' </summary>
    Public Function GetSwarmResults(ByVal id As Integer) As List(Of Utilities.ZGphPoint)
        Dim pts = _atSwarm.GetResults(id)
        Dim bpts = New List(Of Utilities.ZGphPoint)
        Dim sampleRate = _sampleRate
        For ix = 0 To pts.Count - 1
            Dim pt = New Utilities.ZGphPoint(ix * sampleRate, pts(ix))
            bpts.Add(pt)
        Next
        Return bpts
    End Function


    ''' <summary>
    ''' Mutates the given points; for example, Xoffset 5 and rate 0.01 add 0.05 to every X.
    ''' </summary>
    Private Sub ApplyOffset(ByVal pts As List(Of Utilities.ZGphPoint), ByVal Xoffset As Integer)

        For ix = 0 To pts.Count - 1
            pts(ix).X += (Xoffset * _sampleRate)
        Next

    End Sub


End Class
