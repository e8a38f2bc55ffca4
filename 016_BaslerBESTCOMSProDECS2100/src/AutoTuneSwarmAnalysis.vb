Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Derived class where itself implements the Analyze functionality
''' Methods are encapsulated (private)
''' 
''' Input Parameters:    SetDataPoints()
''' Output Parameters:   GetBestTpdo()
'''                               GetBestTe()
'''
''' Outputs functions needed for the screen/form:
'''  ExciterType (R/W)
''' </summary>
''' <remarks></remarks>
Friend Class AutoTuneSwarmAnalysis
    Inherits Basler.BESTCOMSPro.DECS_2100.SwarmAnalysis

#Region "Declarations"
    Private _initialized As Boolean = False
    Private _curvePoints As Integer = 10
    Private _process As Boolean = True
    Private VpreSS As Single = 0
    Private VpostSS As Single = 0
    Private Ksys As Single = 0
    Private Ts As Single = 0
    Private Kg As Single
    Private TpdoEst As Single = 0
    Private TeEst As Single = 0
    Private vTargetPercent As Single = 0

    Private y() As Single = New Single() {0}
    Private ye(Me.SWARMPTS - 1, 0) As Single
    Private yefd(Me.SWARMPTS - 1, 0) As Single
    Private yeBEST() As Single = New Single() {0}
    Private yefdBEST() As Single = New Single() {0}
    '
    Private vre(Me.SWARMPTS - 1, 0) As Single
    Private vreBEST() As Single = New Single() {0}
    '
    Private _ExciterType As ATExciterType

    Public Event DataAnalyzed(ByVal iteration As Integer) 'NOTE: add this event for data available or finished
    Private _VRZero As Single
    Private _Errors As String = String.Empty
    Private _Aborted As Boolean = False

    Private _numSSSamples As Integer = 5
    Private _simInit As Boolean = False
    Private Kgvr As Single
#End Region 'Declarations 

#Region "Properties"
    ''' <summary>
    ''' Vr at t=0.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VRZero() As Single
        Set(ByVal value As Single)
            _VRZero = value
        End Set
        Get
            Return _VRZero
        End Get
    End Property

    ''' <summary>
    ''' Message of the last error.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ErrorMsg() As String
        Set(ByVal value As String)
            _Errors = value
        End Set
        Get
            Return _Errors
        End Get
    End Property

    ''' <summary>
    ''' Indicates if the analyze function was successfully aborted
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Aborted() As Boolean
        Set(ByVal value As Boolean)
            _Aborted = value
        End Set
        Get
            Return _Aborted
        End Get
    End Property

    ''' <summary>
    ''' Rotating or Static (SEL)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ExciterType() As ATExciterType
        Set(ByVal value As ATExciterType)
            _ExciterType = value
        End Set
        Get
            Return _ExciterType
        End Get
    End Property

#End Region 'Properties

#Region "Enums"
    Public Enum AnalysisResults
        NotComplete = -50
        Aborted = -50
        InternalError = -100
        BadInputData = -1
        ResultsSuspect = -2
        Success = 1
    End Enum
#End Region 'Enums

#Region "Methods"

    Protected Overrides Function Init() As Boolean
        _initialized = True
        Return MyBase.Init()
    End Function

    ''' <summary>
    ''' Gets the number of data points.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetNumberSamplePts() As Integer
        ' Returns 1 before SetDataPoints, since y starts as a one-element array.
        Return y.GetUpperBound(0) + 1
    End Function

    ''' <summary>
    ''' This function will copy the input data to the converted points and
    ''' derive the steady state levels, the sample time and the system gain.
    ''' </summary>
    ''' <param name="pts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PreProcessDataPoints(ByVal pts As List(Of ZGphPoint), _
                                            ByRef convertedPoints As List(Of ZGphPoint)) As Boolean
        Dim returnVal As Boolean
        VpreSS = pts(0).Y
        ' pts and convertedPoints must be different lists, otherwise Clear empties pts before it
        ' is copied.
        convertedPoints.Clear()
        For i As Integer = 0 To pts.Count - 1
            convertedPoints.Add(pts(i))
        Next

        ' Needs at least two points and assumes the samples are evenly spaced.
        Ts = pts(1).X - pts(0).X

        'take the average of 100 points for the final Y value
        If pts.Count > 100 Then
            Dim tempSum As Single = 0
            For i As Integer = pts.Count - 1 To pts.Count - 100 Step -1
                ' Scaling each term by 0.01 makes the sum the mean of the last 100 samples.
                tempSum = tempSum + CSng(pts(i).Y * 0.01)
            Next
            VpostSS = tempSum
        Else
            VpostSS = pts(pts.Count - 1).Y
        End If

        ' Example: target 1.1 and final level 1.0 give Ksys 10. SetTargetPercent must run before
        ' this.
        Ksys = (VpostSS / (vTargetPercent - VpostSS))

        Return returnVal
    End Function

    Protected Function GetPostSteadyStateLevel(ByVal pts As List(Of ZGphPoint)) As Single
        Dim total As Single = 0.0
        ' Needs at least _numSSSamples (5) points; fewer raises an out-of-range exception.
        For i As Integer = pts.Count - 1 To pts.Count - _numSSSamples Step -1
            total += pts(i).Y
        Next
        Return (total / _numSSSamples)
    End Function

    Protected Function GetPreSteadyStateLevel(ByVal pts As List(Of ZGphPoint)) As Single
        Dim total As Single = 0.0
        ' Also needs at least five points.
        For i As Integer = 0 To _numSSSamples - 1
            total += pts(i).Y
        Next
        Return (total / _numSSSamples)
    End Function

    Protected Function FindPeakIndex(ByVal pts As List(Of ZGphPoint)) As Integer
        ' Returns -1 for an empty list or when no value exceeds -100000; ties keep the first
        ' index.
        Dim maxpk As Single = -100000
        Dim idx As Integer = -1
        For i As Integer = 0 To pts.Count - 1
            If pts(i).Y > maxpk Then
                maxpk = pts(i).Y
                idx = i
            End If
        Next
        Return idx
    End Function

    Protected Overrides Sub SwarmPointsChanged(ByVal value As Integer)
        MyBase.SwarmPointsChanged(value)
        Dim len As Integer = y.Length - 1
        ' ye, yefd and vre get one row per particle and one column per sample in y, so y must be
        ' sized first.
        ReDim ye(SWARMPTS - 1, len), yefd(SWARMPTS - 1, len), vre(SWARMPTS - 1, len)
    End Sub

    ''' <summary>
    ''' Sets the gain.
    ''' </summary>
    ''' <param name="gain"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetGain(ByVal gain As Single) As Boolean
        Kg = gain
        Return Nothing
    End Function

    Public Function SetTargetPercent(ByVal vTP As Single) As Boolean
        vTargetPercent = vTP
        Return Nothing
    End Function

    ''' <summary>
    ''' Will record and QC the data points being used in the analysis.
    ''' </summary>
    ''' <param name="pts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetDataPoints(ByVal pts As List(Of ZGphPoint), ByVal convertedPoints As List(Of ZGphPoint)) As Boolean
        'pre-process data points
        PreProcessDataPoints(pts, convertedPoints)

        'reset arrays
        Dim newptcnt As Integer = pts.Count - 1
        ReDim y(newptcnt)
        ReDim yeBEST(newptcnt)
        ReDim yefdBEST(newptcnt)
        ReDim vreBEST(newptcnt)

        'copy data
        For i As Integer = 0 To pts.Count - 1
            y(i) = pts(i).Y
        Next

        ' Must follow ReDim y, because the setter calls SwarmPointsChanged, which sizes ye, yefd
        ' and vre to y.Length and also zeroes the base particle arrays that Init fills.
        SWARMPTS = 10
        Return True
    End Function

    ''' <summary>
    ''' Analyzes the given data points using the Swarm calculation methods.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Analyze(ByVal iteration As Integer) As Integer
        Try
            ' Init runs only once per instance; later calls reuse the swarm state.
            If Not _initialized Then
                If Not Init() Then
                    Me.ErrorMsg = MLString.ml_string(8204, "Swarm not initialized")
                    Return AnalysisResults.InternalError
                End If
            End If

            ' InitParticles must precede AnalyzeData so the restarts at iterations 50, 100, 150
            ' and 200 apply to this pass.
            InitParticles(iteration)
            AnalyzeData()
            RaiseEvent DataAnalyzed(iteration)
            Return AnalysisResults.Success
        Catch ex As Exception
            Me.ErrorMsg = ex.Message
            Return AnalysisResults.InternalError
        End Try
    End Function

    ''' <summary>
    ''' Based on the given type will output the requested data set.
    ''' </summary>
    ''' <param name="type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetResults(ByVal type As Integer) As List(Of Single)
        'instantiate the special list
        Dim specList As New List(Of Single)

        ' A type other than 1, 2 or 3 returns an empty list.
        For i As Integer = 0 To GetNumberSamplePts() - 1
            Select Case type
                Case 1 'yeBEST
                    specList.Add(yeBEST(i))
                Case 2 'vreBEST
                    specList.Add(vreBEST(i))
                Case 3 'yefdBEST
                    specList.Add(yefdBEST(i))
            End Select
        Next
        Return specList

    End Function

    ''' <summary>
    ''' This specific function will calculate the particle positions for a given particle.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CalParticlePosition() As Boolean
        MyBase.CalParticlePosition()
        ' Dimension 0 of a particle is Tpdo and dimension 1 is Te.
        TpdoEst = GetCurrentXParticle(0)
        TeEst = GetCurrentXParticle(1)
        Return True
    End Function

    'not needed for system model estimation
    Protected Overridable Function CalSteadyState() As Single

    End Function

    ''' <summary>
    ''' Calculates the modeled waveforms based on the given Te, Tpdo, etc given by the algorithm.
    ''' This section calculates ye, the modeled input from the given input data.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function SimulateResults() As Boolean
        Try
            'the VpreSS value is a given as by the input data
            ye(GetCurrentParticleIndex, 0) = VpreSS
            yefd(GetCurrentParticleIndex, 0) = VpreSS

            'return nothing if Te or Tpdo are at 0
            If IsBetween(TeEst, -0.000001F, 0.0000001F) Then Return Nothing
            If IsBetween(TpdoEst, -0.000001F, 0.0000001F) Then Return Nothing

            Dim vfd As Single
            Dim vref As Single
            Dim Vold As Single
            Dim Vnew As Single

            'calculate Kgvr
            If Not _simInit Then
                Dim fldv As Single
                Dim fdT0 As Single
                fdT0 = ye(GetCurrentParticleIndex, 0)
                fldv = Ksys * (1 - fdT0)
                Kgvr = VRZero / fldv
                _simInit = True
            End If

            For i As Integer = 0 To GetNumberSamplePts() - 1
                Vold = ye(GetCurrentParticleIndex, i) 'element being used
                vfd = yefd(GetCurrentParticleIndex, i)

                'limit the Vnew value to avoid nonsensical values
                Vnew = Ksys * (vTargetPercent - Vold)
                If Vnew < 0 Then
                    Vnew = 0
                End If
                If Vnew > (1 / Kg) Then
                    Vnew = (1 / Kg)
                End If
                vref = Vnew

                _curvePoints = 10
                ' Euler integration with ten sub-steps per sample; with Ts = 0.01 s each step is
                ' 0.001 s. Rotary exciters lag vfd behind vref with TeEst, static ones pass vref
                ' straight through, then the voltage lags vfd with TpdoEst.
                For k As Integer = 1 To _curvePoints
                    'approximate a curve
                    If _ExciterType = ATExciterType.Rotary Then
                        vfd += (Ts / _curvePoints) * (-vfd + vref) / (TeEst)
                    Else
                        vfd = vref
                    End If
                    Vold += (Ts / _curvePoints) * (-Vold + vfd) / (TpdoEst)
                Next

                ' Sample i produces sample i + 1, so the last pass stores nothing to stay inside
                ' the array.
                If i <> GetNumberSamplePts() - 1 Then
                    ye(GetCurrentParticleIndex, i + 1) = Vold
                    yefd(GetCurrentParticleIndex, i + 1) = vfd
                End If
                ' vre is stored for every sample, including the last.
                vre(GetCurrentParticleIndex, i) = Ksys * (vTargetPercent - Vold) * Kgvr
            Next

        Catch ex As Exception
            Me.ErrorMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Protected Overrides Function SetGroupBest() As Boolean
        ' These are replaced by the next particle's position in CalParticlePosition.
        TpdoEst = _xGroupBest(0)
        TeEst = _xGroupBest(1)
        Return True
    End Function

    ''' <summary>
    ''' Based on the best value from the analysis function, save the current waveforms
    ''' to the "best waveform" arrays.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Sub BestGroupFound()
        ' Each particle keeps its own row, but that row is overwritten on the particle's next run,
        ' so the winning waveforms are copied now.
        For i As Integer = 0 To GetNumberSamplePts() - 1
            yeBEST(i) = ye(GetBestParticleIndex, i)
            yefdBEST(i) = yefd(GetBestParticleIndex, i)
            vreBEST(i) = vre(GetBestParticleIndex, i)
        Next
    End Sub

    Protected Function ValidateCalcAccuracy() As Boolean
        ' Accepts Tpdo from 0.2 to 8 and Te from 0.01 to 2, bounds included, checked against the
        ' current estimates.
        If TpdoEst < 0.2 Or TpdoEst > 8 Or TeEst < 0.01 Or TeEst > 2 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Calculate the cost function using the measured (y) and the calculated (ye) waveforms.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CalculateCostFunction() As Single
        Dim deltaY As Single = 0
        Dim cost As Single = 0
        For i As Integer = 0 To GetNumberSamplePts() - 1
            ' Unnormalised sum of squared errors, so its size grows with the number of samples.
            deltaY = y(i) - ye(GetCurrentParticleIndex, i)
            cost += deltaY * deltaY
        Next
        Return cost
    End Function

    ''' <summary>
    ''' The iteration argument holds the dimension index from the base CalParticlePosition loop, so
    ''' Case 0 bounds Tpdo and Case 1 bounds Te; any other index falls through and yields 0.
    ''' </summary>
    Protected Overrides Function GetParticleLimit(ByVal ptype As ParticleType, ByVal ltype As ParticleLimitType, ByVal iteration As Integer) As Single
        Select Case ptype
            Case ParticleType.X
                Select Case iteration
                    Case 0
                        Select Case ltype
                            Case ParticleLimitType.Upper
                                Return 9.9
                            Case ParticleLimitType.Lower
                                Return 0.1
                        End Select
                    Case 1
                        Select Case ltype
                            Case ParticleLimitType.Upper
                                ' Te is capped at half the Tpdo this particle has just moved to,
                                ' since dimension 0 is updated first; for example Tpdo 4.0 allows
                                ' Te up to 2.0.
                                Return GetCurrentXParticle(0) * 0.5
                            Case ParticleLimitType.Lower
                                Return 0.01
                        End Select
                End Select
            Case ParticleType.V
                Select Case iteration
                    Case 0
                        Select Case ltype
                            Case ParticleLimitType.Upper
                                Return 0.5
                            Case ParticleLimitType.Lower
                                Return -0.5
                        End Select
                    Case 1
                        Select Case ltype
                            Case ParticleLimitType.Upper
                                ' Per step Tpdo may move by up to 0.5 and Te by only 0.01.
                                Return 0.01
                            Case ParticleLimitType.Lower
                                Return -0.01
                        End Select

                End Select
        End Select

    End Function

    Public Function GetBestTpdo() As Single
        Return _xGroupBest(0)
    End Function

    Public Function GetBestTe() As Single
        Return _xGroupBest(1)
    End Function

#End Region 'Methods 

#Region "Event Handlers"
    ''' <summary>
    ''' Internal event handler to manage the event functionality.
    ''' </summary>
    ''' <param name="iteration"></param>
    ''' <remarks></remarks>
    Private Sub AutoTuneSwarmAnalysis_DataAnalyzed(ByVal iteration As Integer) Handles Me.DataAnalyzed
        'No Action Here
    End Sub
#End Region 'Event Handlers 
End Class
