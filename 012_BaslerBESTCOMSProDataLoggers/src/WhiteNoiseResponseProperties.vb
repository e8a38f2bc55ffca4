' Holds the settings for a white-noise response analysis: Fourier window size, step and window
' type, frequency range, median and output filters, sample rates, and a list of signal
' assignments. The constructor loads the Fourier, frequency-range, median-filter and phase values
' from user settings, overriding their property initializers. UpdateDefaults writes the same group
' back, so the two methods must list the same values. Assignments are kept as five parallel lists
' that AddAssignment extends together, so one index describes one assigned input across all of
' them. Sample rates and test values are set by the caller through the Set methods.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Public Class WhiteNoiseResponseProperties

    ''' <summary>
    ''' Rectangular is 0 and the others follow in order up to Triangular at 13. The number is what
    ''' user settings hold and InitializeDefaults casts back, so reordering members changes the
    ''' meaning of saved settings.
    ''' </summary>
    Friend Enum WindowType As Integer
        Rectangular = 0
        Hamming
        Hann
        Cosine
        Lanczos
        Blackman
        BlackmanHarris
        BlackmanNuttall
        Bartlett
        BartlettHann
        Nuttall
        FlatTop
        Dirichlet
        Triangular
    End Enum

    Friend Enum MedianFilterPoint
        BeforeSumAndAverage = 0
        AfterSumAndAverage = 1
    End Enum

    ''' <summary>
    ''' Each list is created on first access through its property.
    ''' </summary>
    Private _assignedBlockNames As New Lazy(Of List(Of String))
    Private _assignedOutputNames As New Lazy(Of List(Of String))
    Private _assignedValues As New Lazy(Of List(Of String))
    Private _dataTypes As New Lazy(Of List(Of IODataType))
    Private _inputNames As New Lazy(Of List(Of String))

    Public Sub New()
        InitializeDefaults()
    End Sub

    Friend ReadOnly Property AssignedBlockNames As ICollection(Of String)
        Get
            Return _assignedBlockNames.Value
        End Get
    End Property

    Friend ReadOnly Property AssignedOutputNames As ICollection(Of String)
        Get
            Return _assignedOutputNames.Value
        End Get
    End Property

    Friend ReadOnly Property AssignedValues As ICollection(Of String)
        Get
            Return _assignedValues.Value
        End Get
    End Property

    Friend ReadOnly Property DataTypes As ICollection(Of IODataType)
        Get
            Return _dataTypes.Value
        End Get
    End Property

    ''' <summary>
    ''' Replaced in the constructor by the stored window size, as are the step size, window type,
    ''' frequency-range, median-filter and phase defaults below.
    ''' </summary>
    Friend Property FourierSampleSize As Integer = 16384

    Friend Property FourierStepSize As Integer = 64

    Friend Property FourierWindowType As WindowType = WindowType.Rectangular

    Friend ReadOnly Property InputNames As ICollection(Of String)
        Get
            Return _inputNames.Value
        End Get
    End Property

    Friend Property FrequencyRangeEnabled As Boolean = True

    Friend Property FrequencyRangeMin As Double = 0.1

    Friend Property FrequencyRangeMax As Double = 10.0

    Friend Property MedianFilterEnabled As Boolean = True

    Friend Property MedianFilterLocation As MedianFilterPoint = MedianFilterPoint.BeforeSumAndAverage

    Friend Property MedianFilterWindowSize As Integer = 5

    ''' <summary>
    ''' Has no initializer, so it stays 0 until SetNoiseSampleRate runs; SampleRateHz likewise stays
    ''' 0 until SetSampleRate runs.
    ''' </summary>
    Friend Property NoiseSampleRateHz As Double

    Friend Property NormalizePhase As Boolean = False

    ''' <summary>
    ''' Not loaded from user settings, so this initializer and those of the time constant and
    ''' SampleCount hold until SetTestProperties overwrites them.
    ''' </summary>
    Friend Property OutputFilterEnabled As Boolean = True

    Friend Property OutputFilterTimeConstant As Double = 0.003

    Friend Property SampleCount As Integer = 65536

    Friend Property SampleRateHz As Double

    Friend Property SecondTransferFunctionEnabled As Boolean = False

    Friend Property NoiseSigma As Double

    ''' <summary>
    ''' All five lists grow by one entry each, which keeps them index-aligned; nothing checks for
    ''' duplicate port names.
    ''' </summary>
    Public Sub AddAssignment(portName As String, dataType As IODataType, assignedBlockName As String, assignedOutputName As String, assignedValue As String)
        InputNames.Add(portName)
        Me.DataTypes.Add(dataType)
        Me.AssignedBlockNames.Add(assignedBlockName)
        Me.AssignedOutputNames.Add(assignedOutputName)
        Me.AssignedValues.Add(assignedValue)
    End Sub

    Public Sub SetSampleRate(sampleRate As Integer, tintRate As TimeSpan, blockExecutionsPerCycle As Integer)
        ' Divides the executions per cycle by the period of sampleRate intervals, then by 16.
        ' Example: sampleRate 1, a 0.5 ms interval and 1 execution per cycle give 1 / 0.0005 =
        ' 2000, then 2000 / 16 = 125 Hz. A zero sampleRate or interval gives an infinite rate.
        SampleRateHz = 1.0 / (sampleRate * tintRate.TotalSeconds) * blockExecutionsPerCycle / 16.0
    End Sub

    Public Sub SetNoiseSampleRate(sampleRate As Integer, tintRate As TimeSpan, blockExecutionsPerCycle As Integer)
        ' Same formula as SetSampleRate, stored separately for the noise source.
        NoiseSampleRateHz = 1.0 / (sampleRate * tintRate.TotalSeconds) * blockExecutionsPerCycle / 16.0
    End Sub

    Public Sub SetTestProperties(sigma As Double, sampleCount As Integer, secondTransferFunctionEnabled As Boolean, outputFilterEnabled As Boolean, outputFilterTimeConstant As Double)
        Me.NoiseSigma = sigma
        Me.OutputFilterEnabled = outputFilterEnabled
        Me.OutputFilterTimeConstant = outputFilterTimeConstant
        Me.SampleCount = sampleCount
        Me.SecondTransferFunctionEnabled = secondTransferFunctionEnabled
    End Sub

    Friend Function CalculateNumberOfFFts() As Integer
        Return CalculateNumberOfFFts(SampleCount, FourierSampleSize, FourierStepSize)
    End Function

    Friend Shared Function CalculateNumberOfFFts(totalSamples As Integer, transformSize As Integer, stepSize As Integer) As Integer
        ' Counts how many windows of transformSize fit when stepping by stepSize. Example: 65536
        ' samples, size 16384 and step 64 give floor(49152 / 64) + 1 = 769. When totalSamples is
        ' below transformSize the result is zero or negative. A zero stepSize makes the quotient
        ' non-finite, and CInt then throws.
        Return CInt(Math.Floor((totalSamples - transformSize) / stepSize) + 1)
    End Function

    Friend Sub UpdateDefaults()
        ' Writes back exactly the group that InitializeDefaults reads; sample counts, rates, sigma
        ' and output-filter values are not stored.
        ConfigSettings.UserSettings.Get().WhiteNoise.WindowSize = FourierSampleSize
        ConfigSettings.UserSettings.Get().WhiteNoise.StepSize = FourierStepSize
        ConfigSettings.UserSettings.Get().WhiteNoise.WindowType = FourierWindowType

        ConfigSettings.UserSettings.Get().WhiteNoise.FrequencyRangeEnabled = FrequencyRangeEnabled
        ConfigSettings.UserSettings.Get().WhiteNoise.FrequencyRangeMax = FrequencyRangeMax
        ConfigSettings.UserSettings.Get().WhiteNoise.FrequencyRangeMin = FrequencyRangeMin

        ConfigSettings.UserSettings.Get().WhiteNoise.MedianFilterEnabled = MedianFilterEnabled
        ConfigSettings.UserSettings.Get().WhiteNoise.MedianFilterWindowSize = MedianFilterWindowSize
        ConfigSettings.UserSettings.Get().WhiteNoise.NormalizePhase = NormalizePhase
    End Sub

    Private Sub InitializeDefaults()
        ' Runs from the constructor after the property initializers, so these settings values take
        ' effect; the window type is held as a number and cast to WindowType.
        FourierSampleSize = ConfigSettings.UserSettings.Get().WhiteNoise.WindowSize
        FourierStepSize = ConfigSettings.UserSettings.Get().WhiteNoise.StepSize
        FourierWindowType = CType(ConfigSettings.UserSettings.Get().WhiteNoise.WindowType, WindowType)

        FrequencyRangeEnabled = ConfigSettings.UserSettings.Get().WhiteNoise.FrequencyRangeEnabled
        FrequencyRangeMax = ConfigSettings.UserSettings.Get().WhiteNoise.FrequencyRangeMax
        FrequencyRangeMin = ConfigSettings.UserSettings.Get().WhiteNoise.FrequencyRangeMin

        MedianFilterEnabled = ConfigSettings.UserSettings.Get().WhiteNoise.MedianFilterEnabled
        MedianFilterWindowSize = ConfigSettings.UserSettings.Get().WhiteNoise.MedianFilterWindowSize
        NormalizePhase = ConfigSettings.UserSettings.Get().WhiteNoise.NormalizePhase
    End Sub

End Class
