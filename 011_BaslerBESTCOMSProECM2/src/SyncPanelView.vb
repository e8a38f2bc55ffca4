Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class SyncPanelView
    '******************************************************************************
    'File:SyncPanelView.frm
    'Description: View for Sync Panel, inherits BaseSettingsView to structure the page
    '******************************************************************************

#Region "Private Members"

    'Variables
    Private _controller As BaseEZMeterController
    Private _dEx As EZDataExchangeMetering
    Private _initialized As Boolean = False
    ''' <summary>
    ''' The line break splits each caption over two lines on the gauge.
    ''' </summary>
    Private captionRight As String = String.Format(MLString.ml_string(287, "Generator {0}Speed > Bus"), Environment.NewLine)
    Private captionLeft As String = String.Format(MLString.ml_string(288, "Generator {0}Speed < Bus"), Environment.NewLine)

#End Region

#Region "Events/Methods"

    'Create Me
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Overrides Sub Initialize(ByVal controller As BaseController)
        'Set up the presenter
        MyBase.Initialize(controller)
        ' Nothing when the controller is not a BaseEZMeterController.
        _controller = TryCast(controller, BaseEZMeterController)
    End Sub

    'Set the controls
    Protected Overrides Sub Init()
        MyBase.Init()

        'Set up the data exchange.
        Try
            _dEx = New EZDataExchangeMetering(Me, Controller.App, ConfigType.Boot, AddressOf BindFormulas.FnAppFormula)
            _dEx.InitControls()

            'Set the gauge labels
            uiGaugeLabel1.Text = captionLeft
            uiGaugeLabel2.Text = captionRight
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

        ' Set even if setup threw, because the exception is only logged, so the handlers below run
        ' afterwards either way.
        _initialized = True

    End Sub

    'Bind the gauge value.  
    Friend Sub BindGuageValue(ByVal value As Single)
        Try
            'Get value, scale to +/-180 degrees
            Dim deg As Single = value
            ' Only one 360 wrap is applied, e.g. 270 becomes -90 and -200 becomes 160; inputs
            ' beyond ±540 stay outside ±180.
            If deg > 180 Then deg = deg - 360
            If deg < -180 Then deg = deg + 360

            'Calculate the pointer's new angle 
            If (deg > 0) Then
                ' Both scales start at -90 with MaxValue 180 and sweep opposite ways, so the sign
                ' picks the scale and the magnitude is the value; zero lands on uiArcScale1.
                uiArcNeedle.ArcScale = uiArcScale2
                uiArcScale2.Value = deg
            Else
                uiArcNeedle.ArcScale = uiArcScale1
                uiArcScale1.Value = -1 * deg
            End If

            'Update the gauge
            uiGauge.Refresh()
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

    Private Sub uiApplyPlotSettings_Click(sender As Object, e As EventArgs) Handles uiApplyPlotSettings.Click
        If _initialized = True Then

            'Apply plot settings if they change
            uiSyncGph.ShowLabels = uiPointValueCheck.Checked
            ' CInt throws on empty or non-numeric text, which leaves the current number of points;
            ' uiNumPoints caps its value at 100.
            Try
                uiSyncGph.NumPoints = CInt(uiNumPoints.Text)
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try

        End If
    End Sub

    Private Sub uiPlotTypeRadio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiPlotTypeRadio.SelectedIndexChanged
        If _initialized = True Then

            'If curve is selected
            If uiPlotTypeRadio.SelectedIndex = 0 Then

                'Show curve
                uiSyncGph.ShowCurve = True
            Else
                uiSyncGph.ShowCurve = False
            End If
        End If
    End Sub

    Private Sub uiPointValueCheck_CheckedChanged(sender As Object, e As EventArgs) Handles uiPointValueCheck.CheckedChanged
        uiSyncGph.ShowLabels = uiPointValueCheck.Checked
    End Sub

#End Region

End Class
