' Edits a WhiteNoiseResponseProperties object through a form of combo boxes, check boxes and text
' fields, and writes the edits back only when Apply is clicked. Initialize must run first: it
' stores the object, fills the lists, copies the stored values into the controls and then disables
' Apply. Every change a user makes turns Apply on. A transform size change also rebuilds the step
' list and the FFT count. Apply copies the control values into the same object, calls
' UpdateDefaults and raises PropertiesChanged.
Imports Basler.BESTCOMSPro.CustomControls

Friend Class WhiteNoiseAnalysisOptionControl
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.WhiteNoiseAnalysisOptionControl")

    ''' <summary>Save changes to properties.</summary>
    Public Event PropertiesChanged As EventHandler

    ''' <summary>Shadows property for _Properties</summary>
    ''' <remarks>Set this before initializing controls because Properties is needed by Load* functions.</remarks>
    Private Property Properties As WhiteNoiseResponseProperties

    ''' <summary>
    ''' Setting selected indexes and control values here fires the change handlers, which turn Apply
    ''' on. A transform size change may also rebuild the step list, so the explicit step load below
    ''' runs again against the stored sample size.
    ''' </summary>
    Public Sub Initialize(properties As Basler.BESTCOMSPro.DataLoggers.WhiteNoiseResponseProperties)
        Using log.VerboseCall
            Me.Properties = properties

            'Setting of items needs to happen before setting of the selected index to get the
            'initialization event to take place.
            LoadTransformSizeControl()
            LoadTransformStepControl(properties.FourierSampleSize)
            LoadMedianFilterWindowSizeControl()
            LoadWindow()

            With properties
                uiEnableFrequencyRange.Checked = .FrequencyRangeEnabled
                uiEnableMedianFilter.Checked = .MedianFilterEnabled
                uiMaxFrequency.Text = .FrequencyRangeMax
                uiMinFrequency.Text = .FrequencyRangeMin

                If .MedianFilterLocation = WhiteNoiseResponseProperties.MedianFilterPoint.BeforeSumAndAverage Then
                    uiLocation.SelectedIndex = 0
                Else
                    uiLocation.SelectedIndex = 1
                End If
            End With

            uiMaxFrequency.ResetControlDataDirty()
            ' Turned off last so that the handlers fired while loading do not leave Apply on
            ' before the user has changed anything.
            uiApply.Enabled = False
        End Using
    End Sub

    Private Sub EnableApply()
        uiApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists every power of two from the largest one not above SampleCount down to 2. For example,
    ''' a SampleCount of 1000 gives 512, 256, …, 2. The stored FourierSampleSize is selected if it
    ''' is listed; otherwise index 0, the largest size, is selected. With a SampleCount below 2 the
    ''' list stays empty.
    ''' </summary>
    Private Sub LoadTransformSizeControl()
        Dim maxFFT As Integer = 0

        'Find the max FFT size to instantiate
        For pow As Integer = 0 To 31
            If Math.Pow(2, pow) <= Properties.SampleCount Then
                maxFFT = pow
            End If
        Next pow

        'Add in order of decreasing size
        Dim selectedIndex As Integer = 0
        uiTransformSize.Items.Clear()
        For pow As Integer = maxFFT To 1 Step -1
            ' Math.Pow returns Double, so items are Doubles; readers convert SelectedItem back
            ' with CType to Integer.
            uiTransformSize.Items.Add(Math.Pow(2, pow))
            If Properties.FourierSampleSize = Math.Pow(2, pow) Then
                selectedIndex = uiTransformSize.Items.Count - 1
            End If
        Next
        uiTransformSize.SelectedIndex = selectedIndex
    End Sub

    ''' <summary>
    ''' Same scheme as the size list, but capped at transformSize so a step can never exceed the
    ''' transform size. For a size of 256 it lists 256 down to 2. It selects the stored
    ''' FourierStepSize if present, otherwise the largest step.
    ''' </summary>
    Private Sub LoadTransformStepControl(transformSize As Integer)
        Dim maxFFT As Integer = 0

        'Fint the Max FFT that will fit in the transform size
        For pow As Integer = 0 To 31
            If Math.Pow(2, pow) <= transformSize Then
                maxFFT = pow
            End If
        Next pow

        'Add in order of decreasing size
        Dim selectedIndex As Integer = 0
        uiTransformStep.Items.Clear()
        For pow As Integer = maxFFT To 1 Step -1
            uiTransformStep.Items.Add(Math.Pow(2, pow))
            If Properties.FourierStepSize = Math.Pow(2, pow) Then
                selectedIndex = uiTransformStep.Items.Count - 1
            End If
        Next

        uiTransformStep.SelectedIndex = selectedIndex
    End Sub

    ''' <summary>
    ''' Offers the odd window sizes 3, 5, 7 and 9; a stored size not in that set falls back to 3.
    ''' </summary>
    Private Sub LoadMedianFilterWindowSizeControl()
        'Add in order of increasing size
        Dim selectedIndex As Integer = 0
        For i As Integer = 3 To 9 Step 2
            uiMedianFilterWindowSize.Items.Add(i)
            If Properties.MedianFilterWindowSize = i Then
                selectedIndex = uiMedianFilterWindowSize.Items.Count - 1
            End If
        Next

        uiMedianFilterWindowSize.SelectedIndex = selectedIndex
    End Sub

    ''' <summary>
    ''' Binds the WindowType names and selects by the numeric enum value, so list position is
    ''' treated as the enum value. An out-of-range stored value is overwritten in Properties with
    ''' Rectangular before selecting.
    ''' </summary>
    Private Sub LoadWindow()
        uiWindow.Items.Clear()
        uiWindow.ComboBox.DataSource = System.Enum.GetNames(GetType(WhiteNoiseResponseProperties.WindowType))
        If Properties.FourierWindowType < 0 OrElse Properties.FourierWindowType >= System.Enum.GetNames(GetType(WhiteNoiseResponseProperties.WindowType)).Count() Then
            Properties.FourierWindowType = WhiteNoiseResponseProperties.WindowType.Rectangular
        End If

        uiWindow.SelectedIndex = Properties.FourierWindowType
    End Sub

    Private Sub UpdateTransformCount()
        'Update the text amount
        uiFFTCount.Text = String.Format(MLString.ml_string(266, "FFT Count: {0}"), WhiteNoiseResponseProperties.CalculateNumberOfFFts(Properties.SampleCount, CType(uiTransformSize.SelectedItem, Integer), CType(uiTransformStep.SelectedItem, Integer)))
    End Sub

    ''' <summary>
    ''' If either frequency box does not parse as a Double, nothing is saved and Apply stays
    ''' enabled.
    ''' </summary>
    Private Sub uiApply_Click(sender As Object, e As EventArgs) Handles uiApply.Click
        Dim minFrequency As Double
        Dim maxFrequency As Double
        If Not Double.TryParse(uiMinFrequency.Text, minFrequency) OrElse Not Double.TryParse(uiMaxFrequency.Text, maxFrequency) Then
            Return
        End If

        With Properties
            .FourierSampleSize = CType(uiTransformSize.SelectedItem, Integer)
            .FourierStepSize = CType(uiTransformStep.SelectedItem, Integer)
            .FourierWindowType = CType(uiWindow.SelectedIndex, WhiteNoiseResponseProperties.WindowType)

            .FrequencyRangeEnabled = uiEnableFrequencyRange.Checked
            .FrequencyRangeMin = minFrequency
            .FrequencyRangeMax = maxFrequency

            .MedianFilterEnabled = uiEnableMedianFilter.Checked
            ' Mirrors Initialize: index 0 is before sum and average, and any other index is after.
            If uiLocation.SelectedIndex = 0 Then
                .MedianFilterLocation = WhiteNoiseResponseProperties.MedianFilterPoint.BeforeSumAndAverage
            Else
                .MedianFilterLocation = WhiteNoiseResponseProperties.MedianFilterPoint.AfterSumAndAverage
            End If
            .MedianFilterWindowSize = CType(uiMedianFilterWindowSize.SelectedItem, Integer)

            ' Called only after every field above is assigned, so it sees the complete new
            ' settings.
            .UpdateDefaults()
        End With

        uiApply.Enabled = False

        RaiseEvent PropertiesChanged(Me, New EventArgs)
    End Sub

    Private Sub uiTransformSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiTransformSize.SelectedIndexChanged
        ' Rebuilds the step list so the step stays within the new size. The previous step stays
        ' selected if it is still listed.
        LoadTransformStepControl(CType(uiTransformSize.SelectedItem, Integer))
        EnableApply()
        UpdateTransformCount()
    End Sub

    Private Sub uiTransformStep_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiTransformStep.SelectedIndexChanged
        EnableApply()
        UpdateTransformCount()
    End Sub

    Private Sub uiCutoffFrequency_TextChanged(sender As Object, e As EventArgs) Handles uiMaxFrequency.TextChanged, uiMinFrequency.TextChanged
        EnableApply()
    End Sub

    Private Sub uiEnableLowPass_CheckedChanged(sender As Object, e As EventArgs) Handles uiEnableFrequencyRange.CheckedChanged, uiEnableMedianFilter.CheckedChanged
        EnableApply()
    End Sub

    Private Sub uiMedianFilterWindowSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiMedianFilterWindowSize.SelectedIndexChanged
        EnableApply()
    End Sub

    Private Sub uiWindow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiWindow.SelectedIndexChanged
        EnableApply()
    End Sub

    Private Sub uiLocation_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles uiLocation.SelectedIndexChanged
        EnableApply()
    End Sub

End Class
