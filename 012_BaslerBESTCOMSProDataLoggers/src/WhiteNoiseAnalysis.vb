' Estimates a system's frequency response from a sampled excitation signal and the system's
' measured response. Both signals are cut into windows, weighted, FFT-transformed, and each
' window's output spectrum is divided by its input spectrum; these per-window transfer functions
' are then averaged. GenerateFrequencyResponse may shrink the FFT size in the properties, then
' picks one of two paths by where the median filter goes. The after-summer path runs on the
' calling thread and filters the averaged result. The before-summer path runs a three-stage task
' pipeline joined by two blocking collections and filters each window before summing, and both
' paths end by turning bins from 1 upward into frequency, dB magnitude and degrees of phase.
Imports System.Collections.Concurrent
Imports System.Numerics
Imports System.Text
Imports System.Threading
Imports Basler.TracerX
Imports MathNet.Numerics
Imports MathNet.Numerics.IntegralTransforms

Friend Class WhiteNoiseAnalysis
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseAnalysis")
    ''' <summary>
    ''' Set on each GenerateFrequencyResponse call and read by ReportProgress, which in the pipeline
    ''' path can run on worker threads.
    ''' </summary>
    Private _progressCallBack As ProgressDelegate
    ''' <summary>
    ''' Carries lists from Stage1_MedianFilter to Stage2_SumAndAverage; its CompleteAdding is what
    ''' ends stage 2's consumer loop.
    ''' </summary>
    Private _filteredTransferFunctions As BlockingCollection(Of IEnumerable(Of Complex))
    ''' <summary>
    ''' Carries one transfer function list per FFT window from Stage0_Produce to
    ''' Stage1_MedianFilter.
    ''' </summary>
    Private _transferFunctions As BlockingCollection(Of IEnumerable(Of Complex))

    Public Delegate Sub ProgressDelegate(value As Integer, maxValue As Integer)

    Public Function GenerateFrequencyResponse(input As IEnumerable(Of Double), output As IEnumerable(Of Double), properties As WhiteNoiseResponseProperties, Optional progressCallback As ProgressDelegate = Nothing) As IEnumerable(Of FrequencyResponseValue)
        Using log.VerboseCall()
            _progressCallBack = progressCallback
            ' Must run before either path, because both read FourierSampleSize afterwards for the
            ' window length, bin width and sum length.
            ValidateSampleSize(properties)
            If properties.MedianFilterLocation = WhiteNoiseResponseProperties.MedianFilterPoint.BeforeSumAndAverage Then
                Return GenerateFrequencyResponse_MedianFilterBeforeSummer(input, output, properties)
            Else
                Return GenerateFrequencyResponse_MedianFilterAfterSummer(input, output, properties)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Multiplies each sample by the window value at the same position and transforms in place with
    ''' a radix-2 FFT, so the signal length must be a power of two and the window at least that
    ''' long; one complex bin is returned per sample.
    ''' </summary>
    Private Function DoForwardFFT(signal As IEnumerable(Of Double), window As IEnumerable(Of Double)) As Complex()
        Dim ret(signal.Count() - 1) As Complex
        Dim loc As Integer = 0
        For Each value As Double In signal
            ret(loc) = New Complex(value * window(loc), 0)
            loc = loc + 1
        Next
        MathNet.Numerics.IntegralTransforms.Fourier.Radix2Forward(ret, FourierOptions.Default)
        Return ret
    End Function

    ''' <summary>
    ''' When fewer samples exist than one FFT needs, the loop keeps overwriting the size, so the
    ''' largest power of two not above SampleCount wins: 3000 samples with size 4096 give 2048.
    ''' Below one sample nothing fits and the size stays.
    ''' </summary>
    Private Sub ValidateSampleSize(properties As WhiteNoiseResponseProperties)
        If properties.SampleCount() < properties.FourierSampleSize Then
            For exp = 0 To 31
                If Math.Pow(2, exp) <= properties.SampleCount() Then
                    properties.FourierSampleSize = CInt(Math.Pow(2, exp))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clearing the lowest set bit with n And (n - 1) leaves zero only when a single bit is set: 8
    ''' And 7 = 0, but 12 And 11 = 8.
    ''' </summary>
    Private Shared Function IsPowerOfTwo(number As Integer) As Boolean
        Return number > 0 AndAlso (number And (number - 1)) = 0
    End Function

    ''' <summary>
    ''' Any window type not listed gets a rectangular window of ones, which leaves samples unchanged
    ''' in DoForwardFFT.
    ''' </summary>
    Private Function LoadWindow(window As WhiteNoiseResponseProperties.WindowType, length As Integer) As IEnumerable(Of Double)
        Using log.VerboseCall()
            log.VerboseFormat("{0} - {1} samples", window, length)

            Select Case window
                Case WhiteNoiseResponseProperties.WindowType.Bartlett
                    Return MathNet.Numerics.Window.Bartlett(length)
                Case WhiteNoiseResponseProperties.WindowType.BartlettHann
                    Return MathNet.Numerics.Window.BartlettHann(length)
                Case WhiteNoiseResponseProperties.WindowType.Blackman
                    Return MathNet.Numerics.Window.Blackman(length)
                Case WhiteNoiseResponseProperties.WindowType.BlackmanHarris
                    Return MathNet.Numerics.Window.BlackmanHarris(length)
                Case WhiteNoiseResponseProperties.WindowType.BlackmanNuttall
                    Return MathNet.Numerics.Window.BlackmanNuttall(length)
                Case WhiteNoiseResponseProperties.WindowType.Cosine
                    Return MathNet.Numerics.Window.Cosine(length)
                Case WhiteNoiseResponseProperties.WindowType.Dirichlet
                    Return MathNet.Numerics.Window.Dirichlet(length)
                Case WhiteNoiseResponseProperties.WindowType.FlatTop
                    Return MathNet.Numerics.Window.FlatTop(length)
                Case WhiteNoiseResponseProperties.WindowType.Hamming
                    Return MathNet.Numerics.Window.Hamming(length)
                Case WhiteNoiseResponseProperties.WindowType.Hann
                    Return MathNet.Numerics.Window.Hann(length)
                Case WhiteNoiseResponseProperties.WindowType.Lanczos
                    Return MathNet.Numerics.Window.Lanczos(length)
                Case WhiteNoiseResponseProperties.WindowType.Nuttall
                    Return MathNet.Numerics.Window.Nuttall(length)
                Case WhiteNoiseResponseProperties.WindowType.Triangular
                    Return MathNet.Numerics.Window.Triangular(length)
                Case Else
                    Return Enumerable.Repeat(1.0, length).ToArray()
            End Select
        End Using
    End Function

    ''' <summary>
    ''' Keeps the leading bins up to the cutoff, with the count rounded by CInt: 500 Hz with 2 Hz
    ''' bins keeps 250.
    ''' </summary>
    Private Function LowPassFilter(samples As IEnumerable(Of Complex), cutoffFrequency As Integer, bins_Hz As Double) As IEnumerable(Of Complex)
        Using log.VerboseCall()
            Dim ret As IEnumerable(Of Complex) = samples.Take(CInt(cutoffFrequency / bins_Hz))
            Return ret
        End Using
    End Function

    ''' <summary>
    ''' Medians of magnitude and phase are taken separately over a sliding window; the first and
    ''' last windowSize \ 2 samples are copied unchanged because a full window does not fit around
    ''' them.
    ''' </summary>
    Private Function MedianFilter(samples As IEnumerable(Of Complex), windowSize As Integer) As IEnumerable(Of Complex)
        'Get rid of the end points
        Dim endpts As Integer = windowSize \ 2
        Dim toReturn As New List(Of Complex)
        For i As Integer = 0 To samples.Count - 1

            If i < endpts OrElse i > samples.Count - 1 - endpts Then
                toReturn.Add(samples(i))
                Continue For
            End If

            ' For odd sizes the window is centred: size 5 at i = 7 takes samples 5 to 9 and picks
            ' sorted index 2. For size 4 it takes i - 2 to i + 1.
            Dim values As List(Of Complex) = samples.Skip(i - endpts).Take(windowSize).ToList()
            Dim magnitudes As List(Of Double) = values.Select(Function(sample) sample.Magnitude).ToList()
            ' Phases are moved into (-2π, 0] before sorting, so angles just below +π and just
            ' above -π sort next to each other instead of at opposite ends.
            Dim phases As List(Of Double) = values.Select(Function(sample) NormalizePhase(sample)).ToList()
            magnitudes.Sort()
            phases.Sort()

            ' The median magnitude and median phase can come from different samples; they are
            ' combined into a new value.
            toReturn.Add(Complex.FromPolarCoordinates(magnitudes(endpts), phases(endpts)))
        Next

        Return toReturn
    End Function

    ''' <summary>
    ''' Positive angles drop by a full turn, so the (-π, π] range of Phase becomes (-2π, 0]; π/2
    ''' becomes -3π/2.
    ''' </summary>
    Private Function NormalizePhase(sample As Complex) As Double
        Dim ret As Double = sample.Phase
        If ret > 0 Then
            ret -= Math.PI * 2
        End If
        Return ret
    End Function

    Private Sub PrintValues(caption As String, t As IEnumerable(Of Complex))
        Dim builder As New StringBuilder
        builder.AppendLine(caption)
        ' Only the first ten samples are logged, keeping verbose output short.
        For Each sample As Complex In t.Take(10)
            builder.AppendLine(sample.ToString())
        Next
        log.Verbose(builder.ToString())
    End Sub

    Private Sub ReportProgress(currentStep As Integer, max As Integer)
        If _progressCallBack IsNot Nothing Then
            _progressCallBack.Invoke(currentStep, max)
        End If
    End Sub

    Private Function GenerateFrequencyResponse_MedianFilterAfterSummer(input As IEnumerable(Of Double), output As IEnumerable(Of Double), properties As WhiteNoiseResponseProperties) As IEnumerable(Of FrequencyResponseValue)
        Using log.VerboseCall()
            Dim ret As New List(Of FrequencyResponseValue)

            Dim fftSampleSize As Integer = properties.FourierSampleSize
            ' Width of one bin: 1000 Hz at size 1024 gives 0.9765625 Hz, and bin i stands for i
            ' times this.
            Dim bins_Hz As Double = properties.SampleRateHz / fftSampleSize
            Dim fftIndexer As Integer = 0
            Dim fftStepSize As Integer = properties.FourierStepSize
            Dim fftCount As Integer = 0
            Dim maxFft As Integer = properties.CalculateNumberOfFFts()

            Dim sum As List(Of Complex) = Enumerable.Repeat(Complex.Zero, fftSampleSize).ToList()
            Dim window As IEnumerable(Of Double) = LoadWindow(properties.FourierWindowType(), fftSampleSize)
            ' Windows start every fftStepSize samples while a full window fits: 4096 samples, size
            ' 1024, step 512 give starts 0 to 3072, seven FFTs.
            While fftIndexer + fftSampleSize <= input.Count
                ' The loop condition keeps the remainder at least fftSampleSize, so this only
                ' stops when the size itself is not a power of two, which Radix2Forward needs;
                ' then no FFT runs and the result is empty.
                If Not IsPowerOfTwo(Math.Min(fftSampleSize, input.Count - fftIndexer)) Then
                    Exit While
                End If

                Dim forward As IEnumerable(Of Complex) = DoForwardFFT(input.Skip(fftIndexer).Take(fftSampleSize), window)
                Dim reverse As IEnumerable(Of Complex) = DoForwardFFT(output.Skip(fftIndexer).Take(fftSampleSize), window)

                For i = 0 To forward.Count() - 1
                    ' Output over input per bin is this window's transfer function, added into the
                    ' running sum.
                    sum(i) += reverse(i) / forward(i)
                Next

                fftIndexer += fftStepSize
                fftCount = fftCount + 1
                ReportProgress(fftCount, maxFft)
            End While

            log.VerboseFormat("Performed {0} FFTs", fftCount)

            ' No window was transformed, so an empty list is returned before dividing by zero.
            If fftCount <= 0 Then
                Return ret
            End If

            'Take the average
            For i = 0 To sum.Count - 1
                sum(i) = sum(i) / fftCount
            Next

            'Now we've summed the transfer functions with appropriate weights, 
            'we can apply the median filter.
            If properties.MedianFilterEnabled Then
                ' Filtering here needs one pass over the averaged spectrum instead of one per
                ' window.
                sum = MedianFilter(sum, properties.MedianFilterWindowSize()).ToList()
            End If

            Dim multiplier As Double = (180 / Math.PI)
            ' Starts at 1 to skip the DC bin and runs through fftSampleSize - 1.
            For i = 1 To sum.Count - 1
                Dim applyFilters As Boolean = True
                If properties.FrequencyRangeEnabled Then
                    ' Both range limits are in Hz and inclusive.
                    applyFilters = ((i * bins_Hz >= properties.FrequencyRangeMin) AndAlso (i * bins_Hz <= properties.FrequencyRangeMax))
                End If

                If applyFilters Then
                    ' 20·log10 gives decibels (a gain of 10 is 20 dB); the phase goes from radians
                    ' to degrees, optionally via NormalizePhase into (-360, 0].
                    ret.Add(New FrequencyResponseValue With {
                                .Frequency = i * bins_Hz,
                                .Magnitude = 20 * Math.Log10(sum(i).Magnitude),
                                .Phase = (If(properties.NormalizePhase, NormalizePhase(sum(i)), sum(i).Phase)) * multiplier
                            })
                End If
            Next

            Return ret
        End Using
    End Function

    Private Function GenerateFrequencyResponse_MedianFilterBeforeSummer(input As IEnumerable(Of Double), output As IEnumerable(Of Double), properties As WhiteNoiseResponseProperties) As IEnumerable(Of FrequencyResponseValue)
        Using log.VerboseCall()
            Dim ret As New List(Of FrequencyResponseValue)

            ' Collections left by an earlier call are disposed and replaced so this call's stages
            ' start on fresh, uncompleted queues.
            If _filteredTransferFunctions IsNot Nothing Then
                _filteredTransferFunctions.Dispose()
                _filteredTransferFunctions = Nothing
            End If
            If _transferFunctions IsNot Nothing Then
                _transferFunctions.Dispose()
                _transferFunctions = Nothing
            End If

            'This part must be done before we create the Task objects.
            'In the prior approach, we created the TransferFunctions value
            'Before starting the stage1 and stage2 tasks. We fix that here.

            _filteredTransferFunctions = New BlockingCollection(Of IEnumerable(Of Complex))()
            ' The stages read these fields as soon as they start, so both must be assigned first.
            _transferFunctions = New BlockingCollection(Of IEnumerable(Of Complex))()

            Dim fftSampleSize As Integer = properties.FourierSampleSize
            Dim fftCount As Integer = 0
            Dim sum As New List(Of Complex)
            ' The consumers start before the producer; the blocking collections make them wait for
            ' data, so start order does not affect the result.
            Dim taskProducer As Task(Of IEnumerable(Of Complex)) = Task.Factory.StartNew(Function() Stage2_SumAndAverage(properties), TaskCreationOptions.LongRunning)
            Dim taskMedian As Task = Task.Factory.StartNew(Sub() Stage1_MedianFilter(properties), TaskCreationOptions.LongRunning)
            Dim taskSum As Task(Of Integer) = Task.Factory.StartNew(Function() Stage0_Produce(input, output, properties), TaskCreationOptions.LongRunning)

            Try
                ' Results are read only after all three stages have finished.
                Task.WaitAll(New Task() {taskSum, taskMedian, taskProducer})
                fftCount = taskSum.Result
                sum = taskProducer.Result.ToList()
            Catch aex As AggregateException
                'The exception is an aggregate exception. In turn it can 
                'contain other aggregate exceptions. It could contain 
                'OperationCancelledExceptions or other exceptions
                aex.Flatten().Handle(Function(e As Exception) As Boolean
                                         ' Cancellations are accepted; any other exception is
                                         ' logged and Handle rethrows it in a new
                                         ' AggregateException, so the call fails. With
                                         ' cancellations only, fftCount and sum stay empty and an
                                         ' empty list is returned.
                                         If TypeOf e Is OperationCanceledException Then
                                             'Let it go.
                                             Return True
                                         End If
                                         'Not an OperationCanceledException. Log it
                                         log.Error(e)
                                         Return False
                                     End Function)
            End Try
            ' Also covers stage 2 having seen no lists, in which case it returns an empty
            ' sequence.
            If fftCount <= 0 OrElse sum.Count <= 0 Then
                Return ret
            End If
            log.VerboseFormat("Performed {0} FFTs", fftCount)

            ' When stage 1 cut lists to cutOffBin, sum is shorter than the FFT size and fewer
            ' frequencies are produced.
            Dim scaleFactor As Double = properties.SampleRateHz() / fftSampleSize
            'The index in this correspond to the multiple of the sample rate.
            'For example, TransferFunctions(5) = TransferFunctions(scalefactor * 5).
            Dim multiplier As Double = (180 / Math.PI)
            For i As Integer = 1 To sum.Count - 1
                Dim applyFilters As Boolean = True
                If properties.FrequencyRangeEnabled Then
                    applyFilters = ((i * scaleFactor >= properties.FrequencyRangeMin) AndAlso (i * scaleFactor <= properties.FrequencyRangeMax))
                End If

                If applyFilters Then
                    ' Unlike the other path, the phase is not passed through NormalizePhase and
                    ' stays in (-180, 180] degrees.
                    ret.Add(New FrequencyResponseValue With {
                                .Frequency = i * scaleFactor,
                                .Magnitude = 20 * Math.Log10(sum(i).Magnitude),
                                .Phase = sum(i).Phase * multiplier
                            })
                End If
            Next

            Return ret
        End Using
    End Function

    ''' <summary>
    ''' Same windowing as the after-summer path, but each window's transfer function is queued for
    ''' stage 1 instead of summed; the returned count is read by the caller after WaitAll.
    ''' </summary>
    Private Function Stage0_Produce(input As IEnumerable(Of Double), output As IEnumerable(Of Double), properties As WhiteNoiseResponseProperties) As Integer
        Using log.VerboseCall()
            Dim fftSampleSize As Integer = properties.FourierSampleSize
            Dim fftIndexer As Integer = 0
            Dim fftStepSize As Integer = properties.FourierStepSize
            Dim fftCount As Integer = 0

            Dim sum As List(Of Complex) = Enumerable.Repeat(Complex.Zero, fftSampleSize).ToList()
            Dim window As IEnumerable(Of Double) = LoadWindow(properties.FourierWindowType(), fftSampleSize)
            Try
            While fftIndexer + fftSampleSize <= input.Count
                If Not IsPowerOfTwo(Math.Min(fftSampleSize, input.Count - fftIndexer)) Then
                    Exit While
                End If
                Dim forward As IEnumerable(Of Complex) = Me.DoForwardFFT(input.Skip(fftIndexer).Take(fftSampleSize), window)
                Dim reverse As IEnumerable(Of Complex) = Me.DoForwardFFT(output.Skip(fftIndexer).Take(fftSampleSize), window)
                'we're adding a complex value, but we're accumulating angle. So, we want the phase of the
                'forward summed to the phase of reverse/forward
                Dim tf As New List(Of Complex)
                For i = 0 To forward.Count() - 1
                    tf.Add(reverse(i) / forward(i))
                Next

                _transferFunctions.Add(tf)

                fftIndexer += fftStepSize
                fftCount += 1
            End While
            Finally
                ' Completing in Finally lets stage 1's loop end even when an FFT throws, instead
                ' of blocking for ever.
                _transferFunctions.CompleteAdding()
            End Try
            Return fftCount
        End Using
    End Function


    Private Sub Stage1_MedianFilter(properties As WhiteNoiseResponseProperties)
        Using log.VerboseCall()
            Dim tasks As New List(Of Task)
            Dim current As Integer = 0
            ' Progress is reported from this stage, once per consumed list, against the window
            ' count the properties compute.
            Dim maximum As Integer = properties.CalculateNumberOfFFts()
            Dim cutOffBin As Integer = -1
            ' GetConsumingEnumerable blocks until a list arrives or adding is completed and the
            ' queue is empty.
            Do Until _transferFunctions.IsCompleted
                For Each t In _transferFunctions.GetConsumingEnumerable()
                    If properties.MedianFilterEnabled Then
                        If (cutOffBin <= 0) Then
                            'Only calculate this value once (the first time through).
                            If properties.FrequencyRangeEnabled() Then

                                ' Worked case: 1000 Hz at size 1024 gives 0.9765625 Hz bins; a
                                ' range maximum of 100 Hz gives floor(153.6) = 153 bins.
                                Dim bins_Hz As Double = properties.SampleRateHz() / properties.FourierSampleSize
                                'Only keep the bins up to 1.5 times the maximum frequency of the range.
                                cutOffBin = CInt(Math.Floor(1.5 * properties.FrequencyRangeMax / bins_Hz))
                            Else
                                cutOffBin = t.Count
                            End If
                        End If
                        ' Each filter runs as its own task, so results can reach stage 2 in any
                        ' order, which summing does not depend on; Interlocked is needed because
                        ' those tasks increment the counter concurrently, and the callback may be
                        ' invoked from several threads.
                        tasks.Add(Task.Factory.StartNew(Sub()
                                                            Dim median As IEnumerable(Of Complex) = MedianFilter(t.Take(cutOffBin), properties.MedianFilterWindowSize()).ToList()
                                                            _filteredTransferFunctions.Add(median)
                                                            Interlocked.Increment(current)
                                                            ReportProgress(current, maximum)
                                                        End Sub))
                    Else
                        ' Without filtering, lists pass through unchanged at full length.
                        _filteredTransferFunctions.Add(t)
                        current += 1
                        ReportProgress(current, maximum)
                    End If
                Next
            Loop
            Try
                ' Waiting before CompleteAdding keeps stage 2 from finishing while filter tasks
                ' are still adding; Finally completes the queue even when one fails, and the
                ' failure surfaces through this stage's task.
                Task.WaitAll(tasks.ToArray())
            Finally
                _filteredTransferFunctions.CompleteAdding()
            End Try
        End Using
    End Sub

    Private Function Stage2_SumAndAverage(properties As WhiteNoiseResponseProperties) As IEnumerable(Of Complex)
        Using log.VerboseCall()
            'Attempts to implement on-line average have failed.
            'Keep a total value. Every time we get a new set of data
            'increment the total time by the length of the new data record
            'normalize the previous average (i.e. multiply by the old length/new length)
            'Add to the average, the new value divided by the current (new) length.
            'It doesn't work, so the plain sum is divided at the end.

            Dim sum As List(Of Complex) = Enumerable.Repeat(Complex.Zero, properties.FourierSampleSize()).ToList()
            Dim count As Integer = 0
            Dim entries As Integer = 0
            Do Until _filteredTransferFunctions.IsCompleted
                For Each tf In _filteredTransferFunctions.GetConsumingEnumerable()
                    For j = 0 To tf.Count() - 1
                        sum(j) = sum(j) + tf(j)
                    Next
                    entries += 1
                    ' Tracks the longest list so that Take(count) drops bins nothing was added to,
                    ' e.g. 153 bins when stage 1 cut at 153.
                    count = Math.Max(count, tf.Count())
                Next
            Loop
            log.VerboseFormat("{0} entries", entries)

            For i = 0 To sum.Count - 1
                ' Divides by the number of lists; with none, count stays 0 and the returned
                ' sequence is empty, so the caller returns early.
                sum(i) = (sum(i) / entries)
            Next

            Return sum.Take(count)
        End Using
    End Function

End Class
