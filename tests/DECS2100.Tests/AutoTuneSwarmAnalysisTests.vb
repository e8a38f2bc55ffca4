Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The AutoTune time constant analysis (AutoTuneSwarmAnalysis, as the screen's swarm worker runs it) on a recorded step of
''' the terminal voltage.
''' </summary>
Public Class AutoTuneSwarmAnalysisTests

    ''' <summary>With a loop gain of 2, a static exciter's simulated field voltage stays at the limit one over the gain.</summary>
    <Fact>
    Public Sub SimulatedFieldVoltageIsLimitedToOneOverTheGain()
        Dim swarm As Object = Activator.CreateInstance(GetType(ATExciterType).Assembly.GetType("Basler.BESTCOMSPro.DECS_2100.AutoTuneSwarmAnalysis"), True)
        Dim pts As New List(Of ZGphPoint)
        For i As Integer = 0 To 199
            pts.Add(New ZGphPoint(i * 0.01F, CSng(1 - 0.1 * Math.Exp(-i / 50))))
        Next
        swarm.ExciterType = ATExciterType.Static
        swarm.SetGain(2.0F)
        swarm.SetTargetPercent(1.05F)
        swarm.SetDataPoints(pts, New List(Of ZGphPoint))

        Assert.Equal(1, swarm.Analyze(0))
        Dim fieldVoltage As List(Of Single) = swarm.GetResults(3)
        Assert.All(fieldVoltage.Skip(1), Sub(v) Assert.InRange(v, 0.0F, 0.5F))
    End Sub

End Class
