Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports System.Windows.Forms

'''-------------------------------------------------------------------------
''' <summary>
'''   Manager for the phase-compensation controls. </summary>
'''-------------------------------------------------------------------------
Friend Class PhaseCompensationController
    Implements IPhaseCompensationController

#Region " Event Declarations "

    ''' <summary>
    ''' A Show Plots event enables the ucPcPlotList to show the Spectral Analysis plot window
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event ShowPlots(sender As Object, e As System.EventArgs) Implements IPhaseCompensationController.ShowPlots

    Private ReadOnly _app As IPhaseCompensationApp
    Private _TimeConstants As TimeConstants
#End Region
    ''' <summary>
    ''' Initializes a new Phase Compensation Controller instance
    ''' </summary>
    ''' <param name="app"></param>
    ''' <remarks></remarks>
    Public Sub New(app As IPhaseCompensationApp)

        'Save a reference to the host application
        If app Is Nothing Then
            ' With no host supplied, the default host is used; it reports no PSS and a
            ' non-legacy device, so the PSS load and save calls throw NotSupportedException.
            _app = New PhaseCompensationApp()
        Else
            _app = app
        End If

        'default the time constants
        InitializeDefaults()

    End Sub

#Region " Implementation of IPhaseCompensationController "
    ''' <summary>
    ''' Gets a Boolean that indicates whether PSS is available
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property HasPSS() As Boolean Implements IPhaseCompensationController.HasPSS
        Get
            Return _app.HasPSS
        End Get
    End Property

    ''' <summary>
    ''' ShowPhaseCompensationCurves
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowPhaseCompensationCurves As Boolean Implements IPhaseCompensationController.ShowPhaseCompensationCurves
        Get
            ' On a legacy device this always reads False, whatever preference is stored.
            Return ConfigSettings.UserSettings.Get.SSEView.ShowPhaseCompensationPlots AndAlso Not IsLegacyDevice()
        End Get
        Set(value As Boolean)
            ' The preference is stored even on a legacy device, where the getter will still
            ' report False.
            ConfigSettings.UserSettings.Get.SSEView.ShowPhaseCompensationPlots = value
        End Set

    End Property

    ''' <summary>
    '''   Gets or sets the time constants used in this instance. </summary>
    Public Property TimeConstants As TimeConstants Implements IPhaseCompensationController.TimeConstants
        Get

            Return _TimeConstants

        End Get
        Set(value As TimeConstants)

            _TimeConstants = value

        End Set
    End Property
    ''' <summary>
    ''' Calculate Phase Compensation
    ''' </summary>
    ''' <param name="frequency"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculatePhaseCompensation(frequency As Double) As IPhaseCompensationController.MagPhasePoint Implements IPhaseCompensationController.CalculatePhaseCompensation

        ' Each of the four stages is a lead-lag term (1 + j*w*lead) / (1 + j*w*lag). The stage
        ' gains in dB and the stage phases in radians are summed. Example with the defaults at
        ' 1 Hz: stage 1 gives 10.34 dB and 68.7 degrees, stage 2 gives 4.10 dB and 47.9
        ' degrees, and stages 3 and 4 (lead = lag) give 0. The result is about 14.44 dB and
        ' -116.6 degrees.
        Dim w, magP1, magP2, magP3, magP4, phaseP1, phaseP2, phaseP3, phaseP4 As Double

        'use the sensing section frequency for the calculations (w = 2*pi*f)
        w = 2 * Math.PI * frequency

        'Calculate the magnitude and phase for phase 1
        With TimeConstants.phase1
            ' This is the ratio of the moduli of numerator and denominator. When lead equals
            ' lag it is exactly 1, so that stage adds nothing. At frequency 0 every stage is
            ' 1.
            magP1 = Math.Sqrt(.lead * .lead * w * w + 1) / Math.Sqrt(.lag * .lag * w * w + 1)
            ' This converts the amplitude ratio to dB, for example 3.29 becomes 10.34 dB.
            ' Stage gains in dB can then be added instead of multiplied.
            magP1 = 20 * Math.Log10(magP1)
            ' This value is in radians. A lead larger than lag gives a positive angle, and a
            ' negative frequency flips the sign.
            phaseP1 = Math.Atan(.lead * w) - Math.Atan(.lag * w)
        End With

        'Calculate the magnitude and phase for phase 2
        With TimeConstants.phase2
            magP2 = Math.Sqrt(.lead * .lead * w * w + 1) / Math.Sqrt(.lag * .lag * w * w + 1)
            magP2 = 20 * Math.Log10(magP2)
            phaseP2 = Math.Atan(.lead * w) - Math.Atan(.lag * w)
        End With

        'Calculate the magnitude and phase for phase 3
        With TimeConstants.phase3
            magP3 = Math.Sqrt(.lead * .lead * w * w + 1) / Math.Sqrt(.lag * .lag * w * w + 1)
            magP3 = 20 * Math.Log10(magP3)
            phaseP3 = Math.Atan(.lead * w) - Math.Atan(.lag * w)
        End With

        'Calculate the magnitude and phase for phase 4
        With TimeConstants.phase4
            magP4 = Math.Sqrt(.lead * .lead * w * w + 1) / Math.Sqrt(.lag * .lag * w * w + 1)
            magP4 = 20 * Math.Log10(magP4)
            phaseP4 = Math.Atan(.lead * w) - Math.Atan(.lag * w)
        End With

        'combine all of the phases together for total
        Return New IPhaseCompensationController.MagPhasePoint With {.Magnitude = magP1 + magP2 + magP3 + magP4,
                                                                     .Phase = -(phaseP1 + phaseP2 + phaseP3 + phaseP4) * 360 / (2 * Math.PI)}

    End Function

    ''' <summary>
    ''' Determine if the device is a legacy product. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsLegacyDevice() As Boolean Implements IPhaseCompensationController.IsLegacyDevice
        Return _app.IsLegacyDevice
    End Function

    ''' <summary>
    '''   Loads the default time constants. </summary>
    Public Function LoadDefaults() As TimeConstants Implements IPhaseCompensationController.LoadDefaults

        ' The lead and lag values are in seconds when the frequency is in Hz, since w*T must
        ' be dimensionless. Stages 3 and 4 have lead equal to lag, so by default they
        ' contribute 0 dB and 0 degrees.
        Me.TimeConstants = New TimeConstants() With {.phase1 = New TimeConstant(0.5, 0.01),
            .phase2 = New TimeConstant(0.2, 0.01),
            .phase3 = New TimeConstant(0.01, 0.01),
            .phase4 = New TimeConstant(0.01, 0.01)}
        Return Me.TimeConstants
    End Function

    ''' <summary>
    '''   Loads time constants from a file. </summary>
    Public Function LoadTimeConstantsFromFile() As TimeConstants Implements IPhaseCompensationController.LoadTimeConstantsFromFile

        ' If the dialog is cancelled or the file is gone, the current time constants are
        ' kept.
        Dim constants As TimeConstants = ReadTimeConstantsFromFile()
        If constants IsNot Nothing Then Me.TimeConstants = constants

        Return Me.TimeConstants
    End Function

    ''' <summary>
    '''   Loads time constants from PSS. </summary>
    Public Function LoadTimeConstantsFromPSS() As TimeConstants Implements IPhaseCompensationController.LoadTimeConstantsFromPSS

        ' Callers should check HasPSS first. Without PSS this throws instead of returning the
        ' current constants.
        If Me.HasPSS Then
            Me.TimeConstants = _app.GetTimeConstantsFromPSS()
            Return Me.TimeConstants
        Else
            Throw New NotSupportedException
        End If
    End Function

    ''' <summary>
    '''   Event firing routine for the ShowPlots event. </summary>
    Public Sub OnShowPlots() Implements IPhaseCompensationController.OnShowPlots

        RaiseEvent ShowPlots(Me, New System.EventArgs)

    End Sub

    ''' <summary>
    '''   Saves the time constants to a file. </summary>
    Public Sub SaveTimeConstantsToFile() Implements IPhaseCompensationController.SaveTimeConstantsToFile

        SaveTimeConstantsToFile(Me.TimeConstants)

    End Sub

    ''' <summary>
    '''   Saves the time constants to PSS. </summary>
    Public Sub SaveTimeConstantsToPSS() Implements IPhaseCompensationController.SaveTimeConstantsToPSS

        If Me.HasPSS Then
            _app.UpdatePSSTimeConstants(Me.TimeConstants)
        Else
            Throw New NotSupportedException
        End If
    End Sub

#End Region

    ''' <summary>
    '''   Handle all the startup logic required to get the controller ready. </summary>
    Private Sub InitializeDefaults()
        ' This runs in the constructor, so TimeConstants is set before any curve is
        ' calculated.
        LoadDefaults()
    End Sub

    ''' <summary>
    '''   Prompts the user to open a file and reads the time constants from it </summary>
    Private Function ReadTimeConstantsFromFile() As TimeConstants

        Dim constants As TimeConstants = Nothing
        Dim path As String = String.Empty

        'Prompt the user to find the csv file.
        Using dialog As New OpenFileDialog

            dialog.Title = ml_string(255, "Open PSS Time Constants")
            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            dialog.Filter = ml_string(256, "CSV files|*.csv")
            If dialog.ShowDialog() = DialogResult.OK Then
                path = dialog.FileName
            End If

        End Using

        ' On cancel or a missing file, constants stays Nothing and is returned as is.
        If Not String.IsNullOrEmpty(path) AndAlso IO.File.Exists(path) Then

            constants = New TimeConstants()

            'Read the csv file 
            Using sr As New IO.StreamReader(path)

                ' The file holds eight lines, lead then lag for phases 1 to 4, the same layout
                ' SaveTimeConstantsToFile writes. Lines after the eighth are ignored.
                For i As Integer = 0 To 3

                    ' Quotes are stripped so quoted values are accepted. A short file makes
                    ' ReadLine return Nothing, and non-numeric text throws FormatException;
                    ' neither is caught here. Parsing uses the current culture, as the writer
                    ' does.
                    Dim lead As Double = Double.Parse(sr.ReadLine().Replace("""", ""))
                    Dim lag As Double = Double.Parse(sr.ReadLine().Replace("""", ""))

                    Select Case i
                        Case 0
                            constants.phase1 = New TimeConstant(lead, lag)
                        Case 1
                            constants.phase2 = New TimeConstant(lead, lag)
                        Case 2
                            constants.phase3 = New TimeConstant(lead, lag)
                        Case 3
                            constants.phase4 = New TimeConstant(lead, lag)
                    End Select
                Next

            End Using

        End If

        Return constants

    End Function

    ''' <summary>
    '''   Prompts the user to save time constants to a user-named file </summary>
    Private Sub SaveTimeConstantsToFile(ByVal constants As TimeConstants)

        Dim path As String = String.Empty


        Using dialog As New SaveFileDialog
            dialog.Filter = ml_string(257, "CSV (Comma delimited) (*.csv)|*.csv")
            dialog.FilterIndex = 1
            dialog.RestoreDirectory = True
            dialog.Title = ml_string(258, "Save PSS Time Constants As...")

            If dialog.ShowDialog() = DialogResult.OK Then
                Dim info As New IO.FileInfo(dialog.FileName)
                ' The extension check ignores case: "pss.CSV" is kept, and "pss.txt" becomes
                ' "pss.txt.csv".
                If info.Extension.ToUpper <> ".CSV" Then
                    path = dialog.FileName & ".csv"
                Else
                    path = dialog.FileName
                End If
            End If

        End Using

        ' A cancelled dialog leaves path empty, so nothing is written. An existing file is
        ' overwritten, not appended to.
        If String.IsNullOrEmpty(path) Then Return

        'Write the csv file 
        Using sw As New IO.StreamWriter(path, False)

            'write lead then lag for each phase
            sw.WriteLine(String.Format("{0}", constants.Phase1.Lead))
            ' String.Format uses the current culture, so the decimal separator matches what
            ' Double.Parse expects on the same machine.
            sw.WriteLine(String.Format("{0}", constants.Phase1.Lag))
            sw.WriteLine(String.Format("{0}", constants.Phase2.Lead))
            sw.WriteLine(String.Format("{0}", constants.Phase2.Lag))
            sw.WriteLine(String.Format("{0}", constants.Phase3.Lead))
            sw.WriteLine(String.Format("{0}", constants.Phase3.Lag))
            sw.WriteLine(String.Format("{0}", constants.Phase4.Lead))
            sw.WriteLine(String.Format("{0}", constants.Phase4.Lag))

        End Using

    End Sub

End Class
