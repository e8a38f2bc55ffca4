''' <summary>
''' Deried classes must implement the abstract class functions and abstract class 
''' variables
''' </summary>
''' <remarks></remarks>
Friend MustInherit Class SwarmAnalysis

#Region "Declarations"
    Private _PSOAlpha As Single = 1  'Adjusts momentum, values vary from 0 to 1,                                    
    Private _PSOBetaS As Single = 1  'Adjusts "self" acceleration, values vary from 0 to 2,
    Private _PSOBetaG As Single = 1  'Adjusts "group" acceleration, values vary from 0 to 2,                        

    Private _SWARMPTS As Integer = 50   'declared before the arrays below, whose sizes read it
    'Results from various iterations---
    Private _xSelfBest(Me.SWARMPTS - 1, 1) As Single 'each member data set contains the "self best" (tpdo and te) result, 
    'so this array contains the results for each member [0...swarmPts-1][] and
    '                                                                       the tpdo and te result [][0...1]

    Private _JSelfBest(Me.SWARMPTS - 1) As Single    'cost function results from each member [0...swarmPts-1], 
    'corresponding to a particiular member results  _x(Me.SWARMPTS - 1,2)
    '
    Private _JGroupBest As Single                   'cost function result for the group, 
    'corresponding to a particiular group results  _xGroupBest(...)
    '
    Private _x(Me.SWARMPTS - 1, 1) As Single  '  'current tpdo and te results for a particular member [0...swarmPts-1][0...1)]
    Private _v(Me.SWARMPTS - 1, 1) As Single  '  'current velocity results for a particular member [0...swarmPts-1][0...1)]
    Private _pIdx As Integer = 0                'current particle under test
    Private _pIdxBest As Integer = 0            'current best particle
    '
    Protected _J As Single = 0                  'current cost function 
    Protected _xGroupBest(1) As Single          'group result
    Private _JGroupBestScaled As Single
#End Region 'Declarations 

#Region "Properties"
    Protected Property SWARMPTS() As Integer
        Get
            Return _SWARMPTS
        End Get
        Set(ByVal value As Integer)
            _SWARMPTS = value
            ' Setting this resizes every per-particle array through SwarmPointsChanged.
            SwarmPointsChanged(value)
        End Set
    End Property


#End Region 'Properties

#Region "MustInherit from Derived Classes"
    ''' <summary>
    ''' Simulate the performance of the member, so that (y)(ye) in the AT function can be created.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function SimulateResults() As Boolean

    ''' <summary>
    ''' Calculate the cost function based on the model and measured results for a particular member.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function CalculateCostFunction() As Single

    ''' <summary>
    ''' Set the best group results obtained from the current iteration.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function SetGroupBest() As Boolean

#End Region 'MustInherit from Derived Classes 

#Region "Methods"
    Protected Overridable Sub SwarmPointsChanged(ByVal value As Integer)
        ' ReDim without Preserve clears all particle state; Init must run again to restore the
        ' starting values.
        ReDim _xSelfBest(SWARMPTS - 1, 1), _JSelfBest(SWARMPTS - 1), _x(SWARMPTS - 1, 1), _v(SWARMPTS - 1, 1)
    End Sub

    Public Function GetBestParticleIndex() As Integer
        Return _pIdxBest
    End Function

    Public Function GetEstimationIndex() As Single
        Return _JGroupBestScaled
    End Function

    Protected Overridable Function Init() As Boolean
        For i As Integer = 0 To SWARMPTS - 1
            _xSelfBest(i, 0) = krand()
            _xSelfBest(i, 1) = krand()
            ' 1000000 is a starting bound that the first real cost below it replaces.
            _JSelfBest(i) = 1000000
        Next
        _xGroupBest(0) = krand()
        _xGroupBest(1) = krand()
        _JGroupBest = 1000000

        For i As Integer = 0 To SWARMPTS - 1

            ' Particle i starts at Tpdo = i and Te = 0.1 * i, so particle 0 starts at zero; the
            ' self and group bests start at random values from krand.
            _x(i, 0) = i
            _x(i, 1) = 0.1 * i
            _v(i, 0) = 0
            _v(i, 1) = 0
        Next
        Return True
    End Function

    Protected Overridable Function InitParticles(ByVal iteration As Integer) As Boolean
        'creates the values for x and v
        If iteration = 50 Then
            For i As Integer = 0 To SWARMPTS - 1

                _x(i, 0) = i + 1
                _x(i, 1) = 0.2 * (i + 1)
            Next
        ElseIf iteration = 100 Then
            For i As Integer = 0 To SWARMPTS - 1

                _x(i, 0) = i + 1
                _x(i, 1) = 0.5 * (i + 1)
            Next
        ElseIf iteration = 150 Then
            For i As Integer = 0 To SWARMPTS - 1

                _x(i, 0) = 0.5 * (i + 1)
                _x(i, 1) = 0.1 * (i + 1)
            Next
        ElseIf iteration = 200 Then
            For i As Integer = 0 To SWARMPTS - 1

                _x(i, 0) = 0.5 * (i + 1)
                _x(i, 1) = 0.2 * (i + 1)
            Next
        End If
        Return True
    End Function

    Protected Overridable Function CalParticlePosition() As Boolean
        Dim lowerLimit As Single
        Dim upperLimit As Single
        For i As Integer = 0 To 1
            ' krand spans about -1 to 1, so the self and group terms can push a particle away from
            ' the best positions as well as toward them.
            _v(_pIdx, i) = _PSOAlpha * _v(_pIdx, i) +
                           krand() * (_xSelfBest(_pIdx, i) - _x(_pIdx, i)) * (_PSOBetaS)
            _v(_pIdx, i) += krand() * (_xGroupBest(i) - _x(_pIdx, i)) * (_PSOBetaG)

            ' The loop index i is passed as the iteration argument, so overrides receive 0 for the
            ' first dimension and 1 for the second.
            lowerLimit = GetParticleLimit(ParticleType.V, ParticleLimitType.Lower, i)
            upperLimit = GetParticleLimit(ParticleType.V, ParticleLimitType.Upper, i)
            _v(_pIdx, i) = LimitDataToRange(_v(_pIdx, i), lowerLimit, upperLimit)

            _x(_pIdx, i) += _v(_pIdx, i)

            'Keep x values with valid ranges
            lowerLimit = GetParticleLimit(ParticleType.X, ParticleLimitType.Lower, i)
            upperLimit = GetParticleLimit(ParticleType.X, ParticleLimitType.Upper, i)
            _x(_pIdx, i) = LimitDataToRange(_x(_pIdx, i), lowerLimit, upperLimit)
        Next
    End Function

    ''' <summary>
    ''' Returns 0 unless overridden, which would clamp every velocity and position to 0.
    ''' </summary>
    Protected Overridable Function GetParticleLimit(ByVal ptype As ParticleType,
                                                 ByVal ltype As ParticleLimitType, ByVal iteration As Integer) As Single

    End Function


    Protected Sub New()
        'No Code here
    End Sub

    Protected Enum ParticleType
        X
        V
    End Enum

    Protected Enum ParticleLimitType
        Upper
        Lower
    End Enum

    Protected Overridable Sub BestGroupFound()
        'No action Here
    End Sub

    Protected Function GetCurrentParticleIndex() As Integer
        Return _pIdx
    End Function

    ''' <summary>
    ''' Analyze the best particles to locate the global and local best.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function AnalyzeData() As Boolean
        Dim i As Integer
        For i = 0 To SWARMPTS - 1  'increment through all particles
            CalParticlePosition()     'calculate the residue and variance for each particle
            SimulateResults()
            _J = CalculateCostFunction()
            DetermineSelfAndGlobalBest()  'determine the local and global best and save the appropriate waveforms
            ' Each call steps SWARMPTS times, so starting from _pIdx 0 every particle is processed
            ' once and the index wraps back to 0.
            If _pIdx = SWARMPTS - 1 Then    'determine if group improved
                SetGroupBest()             'set PID gains to best particle   
                _pIdx = 0                        'reset particles since the group results improved
            Else
                _pIdx = _pIdx + 1                'move on to next particle
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Function to return an x term for a particular prticle index.
    ''' </summary>
    ''' <param name="termIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function GetCurrentXParticle(ByVal termIndex As Integer) As Single
        Return _x(_pIdx, termIndex)
    End Function

    Protected Function GetBestXParticle(ByVal termIndex As Integer) As Single
        Return _xGroupBest(termIndex)
    End Function

    ''' <summary>
    ''' Is the data is better than it's previous value (self best) or the group's
    ''' previous value (global best), then save the value and the waveforms associated
    ''' with those data points.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DetermineSelfAndGlobalBest() As Boolean
        Dim i As Integer
        If _J < _JSelfBest(_pIdx) Then
            _JSelfBest(_pIdx) = _J             'update cost function result if this point is better
            For i = 0 To 1                 'update optimum values, if they are any improvement.  NOTE: zero difference is not considered an improvement
                _xSelfBest(_pIdx, i) = _x(_pIdx, i)
            Next
        End If

        If _J < _JGroupBest Then
            _JGroupBest = _J
            ' Scaled only for reporting through GetEstimationIndex; comparisons use the unscaled
            ' cost.
            _JGroupBestScaled = _JGroupBest * 1000000
            For i = 0 To 1
                _xGroupBest(i) = _x(_pIdx, i)
            Next
            _pIdxBest = _pIdx
            ' Called while the current particle's simulated rows are still in place, so overrides
            ' can copy them.
            BestGroupFound()
        End If
    End Function
#End Region 'Methods

End Class


Module SwarmUtils

    Private ReadOnly _random As New Random()

    ''' <summary>
    ''' Get a random number between minus one and one.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function krand() As Single
        Const maxInteger As Int32 = Int32.MaxValue
        ' Divides as floating point by Int32.MaxValue, giving roughly -1 to just under 1; all
        ' callers share one Random instance.
        Return _random.Next(Int32.MinValue, Int32.MaxValue) / maxInteger
    End Function

    ''' <summary>
    ''' Limit a given value within a range.
    ''' </summary>
    ''' <param name="val"></param>
    ''' <param name="lower"></param>
    ''' <param name="upper"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function LimitDataToRange(ByVal val As Single, ByVal lower As Single, ByVal upper As Single) As Single
        ' lower is tested first, so it wins if lower exceeds upper.
        If val < lower Then
            Return lower
        ElseIf val > upper Then
            Return upper
        End If
        Return val
    End Function

    Function IsBetween(ByVal val As Single, ByVal lower As Single, ByVal upper As Single) As Boolean
        ' Both bounds are exclusive; when the test fails the function returns the default False.
        If val > lower And val < upper Then
            Return True
        End If
    End Function

    Function CalPIDGains(ByVal KgEst As Single,
                         ByVal ExciterType As ATExciterType,
                         ByVal PIDDesignMode As Integer,
                         ByVal TpdoEst As Single,
                         ByVal TeEst As Single,
                         ByRef KpEst As Single,
                         ByRef KiEst As Single,
                         ByRef KdEst As Single,
                         Optional ByVal risingTime As Single = 0.2F) As Boolean
        Dim u1, b, c, e1, g1, g2, g3 As Single
        Dim gamma1, gamma2, gamma3, gamma4, gamma5, gamma6, gamma7, gamma8 As Single
        Dim realTerm, imagTerm, e1Term, gainDen As Single
        Dim kpNum, kiNum, kdNum As Single

        ' Any other exciter type or design mode leaves the ByRef gains unchanged and still returns
        ' True.
        Select Case ExciterType
            Case ATExciterType.Rotary
                Select Case PIDDesignMode
                    Case 0 'Manual Tuning --- Tr = 0.2
                        KdEst = 20
                        ' Kp/Kd and Ki/Kd make the PID numerator Kd(s + 1/Tpdo)(s + 1/Te), putting
                        ' its zeros on the two plant poles. Example: Tpdo 2, Te 0.5, rise 0.2 give
                        ' Kd 10.986, Kp 27.465, Ki 10.986. KgEst is not used here.
                        KdEst = 2.1972 * TpdoEst * TeEst / risingTime
                        KpEst = KdEst * ((TpdoEst + TeEst) / (TpdoEst * TeEst))
                        KiEst = KdEst / (TpdoEst * TeEst)
                    Case 1 'Model Reference
                        'define transfer function which PID ctrler follows
                        u1 = 0.5 + TpdoEst / 3.0
                        ' b, c and e1 all scale with 1/u1; for example Tpdo 1.5 gives u1 1.0, b
                        ' -4, c -1 and e1 -20.
                        b = -4.0 / u1
                        c = b / 4.0
                        e1 = 5.0 * b
                        'define Hankel matrix
                        g1 = b * b : g2 = c * c : g3 = e1 * e1
                        'First row
                        gamma1 = g1 * b
                        gamma2 = g2 * c
                        gamma3 = b * c * e1
                        gamma4 = b * c
                        'Second row
                        gamma5 = c * g3
                        gamma6 = b * g2 : gamma7 = c * g1
                        'Third row
                        gamma8 = g1 - g2
                        'Calculations of Kp, Ki, Kd
                        realTerm = -(b + (TpdoEst + TeEst) * gamma8 + TpdoEst * TeEst * (gamma1 - 3.0 * gamma6))
                        imagTerm = -(c + 2.0 * gamma4 * (TpdoEst + TeEst) + TpdoEst * TeEst * (3.0 * gamma7 - gamma2))
                        e1Term = -(e1 * (1.0 + TpdoEst * e1) * (1.0 + TeEst * e1))
                        gainDen = -gamma2 - gamma5 - gamma7 + 2.0 * gamma3
                        kpNum = -imagTerm * (g3 - gamma8) - 2.0 * gamma4 * (realTerm - e1Term)
                        kiNum = b * (g3 * imagTerm - 2.0 * gamma4 * e1Term) - realTerm * (gamma5 - 2.0 * gamma3) + gamma8 * (c * e1Term - e1 * imagTerm)
                        kdNum = -c * (e1Term - realTerm) - imagTerm * (b - e1)
                        ' gainDen is the common divisor of all three gains; at zero the Single
                        ' division gives infinity or NaN rather than an exception.
                        KpEst = kpNum / gainDen
                        KiEst = kiNum / gainDen
                        KdEst = kdNum / gainDen
                End Select

            Case ATExciterType.Static
                Select Case PIDDesignMode
                    Case 0 'Manual Tuning --- Tr = 0.2
                        ' Ki = Kp / Tpdo puts the PI zero at -1/Tpdo. Example: Tpdo 2, rise 0.2,
                        ' KgEst 1 give Kp 21.972 and Ki 10.986.
                        KpEst = 2.1972 * TpdoEst / (risingTime * KgEst)
                        KdEst = 0
                        KiEst = KpEst / TpdoEst
                    Case 1 'Model Reference
                        'define transfer function which PID ctrler follows
                        u1 = TpdoEst / 8.0 + 0.5
                        ' Example: Tpdo 2 gives u1 0.75, b -5.333, c -1.067, Kp 20.33 and Ki
                        ' 59.16.
                        b = -4.0 / u1
                        c = b / 5.0
                        KpEst = -2.0 * b * TpdoEst - 1 'Uses the spreadsheet equation, not the one in the document
                        KiEst = (b * b + c * c) * TpdoEst
                        KdEst = 0

                End Select

            Case Else
                'No Action Here
        End Select
        Return True
    End Function

End Module
