' A TrackBar whose Minimum, Maximum and Value are Doubles on a logarithmic scale. Each one is
' stored in the base integer property as log10(x) times SCALE_FACTOR and is read back as
' 10^(n/SCALE_FACTOR).
Imports System.ComponentModel
Imports Basler.TracerX

Public Class LogScaleTrackBar
  Inherits TrackBar

  ''' <summary>
  ''' Keeps six decimal digits of log10 in the integer; for example, 0.01 becomes -2,000,000 and 100
  ''' becomes 2,000,000.
  ''' </summary>
  Private Const SCALE_FACTOR As Integer = 1000000
  Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.LogTrackBar")

  ''' <summary> Initializes to one. </summary>
  Public Sub New()
    Minimum = 0.01
    Maximum = 100
    Value = 0.01
  End Sub


  <DefaultValue(0.01)>
  Public Shadows Property Minimum As Double
    Get
      ' The round trip through Decimal keeps 15 significant digits, which drops floating-point
      ' noise from Math.Pow.
      Return CDbl(CDec(DeLinearize(MyBase.Minimum)))
    End Get
    Set

      ' Zero and negative values are ignored because their logarithm is undefined.
      If (Value > 0) Then
        MyBase.Minimum = Linearize(Value)
      End If
    End Set
  End Property

  <DefaultValue(100)>
  Public Shadows Property Maximum As Double
    Get
      Return CDbl(CDec(DeLinearize(MyBase.Maximum)))
    End Get
    Set

      If (Value > 0) Then
        MyBase.Maximum = Linearize(Value)
      End If
    End Set
  End Property

  <DefaultValue(0.01)>
  Public Shadows Property Value As Double
    Get
      Return CDbl(CDec(DeLinearize(MyBase.Value)))
    End Get
    Set(ByVal value As Double)
      ' Out-of-range values are clamped by copying the base bound directly.
      If (value < Minimum) Then
        MyBase.Value = MyBase.Minimum
      ElseIf (value > Maximum) Then
        MyBase.Value = MyBase.Maximum
      Else
        MyBase.Value = Linearize(value)
      End If
    End Set
  End Property

  ''' <summary> This function linearizes an exponential value. </summary>
  Private Shared Function Linearize(ByVal value As Double) As Integer
    Try
      Return CInt(Math.Log10(value)*SCALE_FACTOR)
    Catch ex As Exception
      ex.Data.Add("value", value)
      log.Error(ex)
      Throw
    End Try
  End Function

  ''' <summary> This function reverses linearization. </summary>
  Private Shared Function DeLinearize(ByVal value As Double) As Double
    Try
      Return Math.Pow(10, value/SCALE_FACTOR)
    Catch ex As Exception
      ex.Data.Add("value", value)
      log.Error(ex)
      Throw
    End Try
  End Function
End Class
