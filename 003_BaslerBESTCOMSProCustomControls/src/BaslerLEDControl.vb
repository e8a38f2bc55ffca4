' Shows an LED with a label beside it and maps an integer state of 0, 1 or 2 onto one of three
' color sets. Each LEDState holds a start and an end color. SetLEDState copies the chosen set's
' end color to the LED fill and its start color to the gradient, records the active index and
' refreshes. Changes to state and description from other threads are marshalled to the UI thread
' through Invoke. On load the control sizes itself from the LED and label heights, and a runtime
' hit-test override can make it transparent to the mouse.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel

Public Class BaslerLEDControl

    Public Delegate Function SetLEDStateDelegate(ByVal state As Integer) As Boolean
    Private Delegate Sub SetDescriptionDelegate(ByVal value As String)

#Region "Private Member Variables"

    ''' <summary>
    ''' Index of the color set currently shown: 0 uses _LEDState1, 1 uses _LEDState2 and 2 uses
    ''' _LEDState3.
    ''' </summary>
    Private _activeLEDState As Integer = 0
    Private _LEDState1 As New LEDState
    Private _LEDState2 As New LEDState
    Private _LEDState3 As New LEDState
    Private _description As String = String.Empty
#End Region

#Region "Public Constructor"
    Public Sub New()
        InitializeComponent()
        ' _activeLEDState already holds 0, so this call returns early and paints nothing; that is
        ' why the fill is assigned directly at the end of the constructor.
        SetLEDState(0)
        _LEDState1.LEDColor = CustomControls.LEDState.ColorScheme.Gray
        _LEDState2.LEDColor = CustomControls.LEDState.ColorScheme.Green
        _LEDState3.LEDColor = CustomControls.LEDState.ColorScheme.Red

        EnergizedState = "1"
        DeEnergizedState = "0"

        ' Uses the gray set's end color as fill and its start color as gradient, the same mapping
        ' SetLEDState applies for state 0.
        uiBaslerLED.FillColor = _LEDState1.EndColor
        uiBaslerLED.FillGradientColor = _LEDState1.StartColor
    End Sub
#End Region

#Region "Properties"

    <Category("Basler Properties") _
        , DefaultValue(True) _
        , Description("Tells the control whether or not to capture the mouse.") _
    > _
    Public Property CaptureMouse() As Boolean = True

    <Category("Basler Properties") _
       , DefaultValue(True) _
       , Description("Specifies if the description should be updated by the framework") _
    > _
    Public Property UpdateDescription() As Boolean = True

    <Category("Basler Properties") _
      , DefaultValue("Description") _
      , Description("Description for Label") _
      , Localizable(True) _
    > _
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            SetDescription(value)
        End Set
    End Property

    <Category("Basler Properties") _
    , DefaultValue("1") _
    , Description("String associated with the Energized State of the LED") _
    , Localizable(True) _
    > _
    Public Property EnergizedState() As String = String.Empty

    <Category("Basler Properties") _
    , DefaultValue("0") _
    , Description("String associated with the De-Energized State of the LED") _
    , Localizable(True) _
    > _
    Public Property DeEnergizedState() As String = String.Empty

    ''' <summary>
    ''' The setter throws only when SetLEDState returns False, which happens for a value outside 0
    ''' to 2 that differs from the current state while updates are enabled.
    ''' </summary>
    <Category("Basler Properties")> _
    Public Property LEDState() As Integer
        Get
            Return GetLEDState()
        End Get
        Set(ByVal state As Integer)
            If (Not SetLEDState(state)) Then
                Throw New Exception("Invalid LED State Entered")
            End If
        End Set
    End Property

    <Category("Basler Properties") _
        , Description("The location in the bitmap of the bit corresponding to this LED") _
    > _
    Public Property Bit() As Integer = 0

    ''' <summary>
    ''' The color properties below forward to the three LEDState objects, but the LED fill is copied
    ''' from them only in the constructor and in SetLEDState. An edit to the active set therefore
    ''' shows only at the next change of state.
    ''' </summary>
    <Category("Basler Properties") _
       , DefaultValue(GetType(Integer), "_LEDState1.ColorScheme.Gray") _
    > _
    Public Property LEDState1ColorScheme As LEDState.ColorScheme
        Get
            Return _LEDState1.LEDColor
        End Get
        Set(value As LEDState.ColorScheme)
            _LEDState1.LEDColor = value
        End Set
    End Property

    <Category("Basler Properties") _
    > _
    Public Property LEDState1StartColor As Color
        Get
            Return _LEDState1.StartColor
        End Get
        Set(value As Color)
            _LEDState1.StartColor = value
        End Set
    End Property

    <Category("Basler Properties") _
    > _
    Public Property LEDState1EndColor As Color
        Get
            Return _LEDState1.EndColor
        End Get
        Set(value As Color)
            _LEDState1.EndColor = value
        End Set
    End Property

    <Category("Basler Properties") _
      , DefaultValue(GetType(Integer), "_LEDState2.ColorScheme.Green") _
   > _
    Public Property LEDState2ColorScheme As LEDState.ColorScheme
        Get
            Return _LEDState2.LEDColor
        End Get
        Set(value As LEDState.ColorScheme)
            _LEDState2.LEDColor = value
        End Set
    End Property

    <Category("Basler Properties") _
    > _
    Public Property LEDState2StartColor As Color
        Get
            Return _LEDState2.StartColor
        End Get
        Set(value As Color)
            _LEDState2.StartColor = value
        End Set
    End Property

    <Category("Basler Properties") _
    > _
    Public Property LEDState2EndColor As Color
        Get
            Return _LEDState2.EndColor
        End Get
        Set(value As Color)
            _LEDState2.EndColor = value
        End Set
    End Property

    <Category("Basler Properties") _
         , DefaultValue(GetType(Integer), "_LEDState1.ColorScheme.Red") _
     > _
    Public Property LEDState3ColorScheme As LEDState.ColorScheme
        Get
            Return _LEDState3.LEDColor
        End Get
        Set(value As LEDState.ColorScheme)
            _LEDState3.LEDColor = value
        End Set
    End Property

    <Category("Basler Properties") _
    > _
    Public Property LEDState3StartColor As Color
        Get
            Return _LEDState3.StartColor
        End Get
        Set(value As Color)
            _LEDState3.StartColor = value
        End Set
    End Property

    <Category("Basler Properties") _
    > _
    Public Property LEDState3EndColor As Color
        Get
            Return _LEDState3.EndColor
        End Get
        Set(value As Color)
            _LEDState3.EndColor = value
        End Set
    End Property

    <Category("Basler Properties") _
        , DefaultValue(True) _
        , Description("Boolean which determines whether description is used") _
    > _
    Public Property ShowDescription() As Boolean
        Get
            Return uiDescription.Visible
        End Get
        Set(ByVal value As Boolean)
            uiDescription.Visible = value
        End Set
    End Property

    <Category("Basler Properties") _
        , DefaultValue(True) _
        , Description("If false resizes the LED based on the descriptions font size (regardless if it is used or not)") _
    > _
    Public Property LEDFixedSize() As Boolean = True

    ''' <summary>
    ''' When True, SetLEDState ignores calls unless its override argument is True.
    ''' </summary>
    <Category("Basler Properties") _
        , DefaultValue(False) _
     > _
    Public Property DisableUpdates() As Boolean = False

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the active LED State
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLEDState() As Integer

        Return _activeLEDState

    End Function

    ''' <summary>
    ''' Sets the LED State
    ''' </summary>
    ''' <param name="state"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetLEDState(state As Integer, Optional override As Boolean = False) As Boolean

        ' The early exit for disabled updates or an unchanged state runs before the range check.
        ' While updates are disabled and override is False, even an out-of-range state returns
        ' True. With override True the state is applied whatever DisableUpdates says.
        Dim retVal As Boolean = True

        'Return true if the LED is already on that state or if updates are disabled
        If ((DisableUpdates AndAlso Not override) Or _activeLEDState = state) Then
            'nothing to do
            Return retVal
        End If

        'Allow Internal ID of 0,1,2 corresponds to inactive, active, critical states
        If state > 2 Or state < 0 Then
            ' Out-of-range states leave both the LED and _activeLEDState untouched.
            retVal = False
            Return retVal
        End If


        'If we are in a different thread than the parent control, invoke it on the parent thread
        If InvokeRequired Then
            ' Re-enters SetLEDState on the UI thread with the same arguments and passes its result
            ' back; the checks above run again there.
            Return CBool(Invoke(New Func(Of Boolean)(Function() SetLEDState(state, override))))
        End If

        If state = 0 Then
            uiBaslerLED.FillColor = _LEDState1.EndColor
            uiBaslerLED.FillGradientColor = _LEDState1.StartColor
        ElseIf state = 1 Then
            uiBaslerLED.FillColor = _LEDState2.EndColor
            uiBaslerLED.FillGradientColor = _LEDState2.StartColor
        ElseIf state = 2 Then
            uiBaslerLED.FillColor = _LEDState3.EndColor
            uiBaslerLED.FillGradientColor = _LEDState3.StartColor
        End If

        ' Storing the index is what lets the next call with the same state return early without
        ' repainting.
        _activeLEDState = state

        Refresh()

        Return retVal

    End Function

#End Region

#Region "Overriden Functions"
    
    ''' <summary>
    ''' Sizes the control before the base class raises Load.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As System.EventArgs)
        ResizeControl()
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)

        If Me.DesignMode Then
            MyBase.WndProc(m)
        Else
            Const WM_NCHITTEST As Integer = &H84
            If Not _CaptureMouse _
            AndAlso (m.Msg = WM_NCHITTEST) Then
                ' -1 is HTTRANSPARENT, so at runtime with CaptureMouse False the mouse goes to the
                ' window beneath this one in the same thread. In design mode hit testing is always
                ' normal, so the control stays selectable.
                m.Result = New IntPtr(-1)
            Else
                MyBase.WndProc(m)
            End If
        End If
    End Sub

#End Region

#Region "Private Methods"

    Private Sub BaslerLEDAndLabel_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        ' Keeps the label's font in step with the control's font.
        uiDescription.Font = Font
    End Sub

    ''' <summary>
    ''' Fits the control around the LED and label using the taller of the two heights. Take
    ''' LEDFixedSize False with an LED 20 high and a label 15 high. The LED becomes 12 by 12, the
    ''' label starts 5 pixels right of it and the LED top is the label top plus CInt((20 - 12) / 2)
    ''' - 1 = 3. The control becomes LED width + 8 + label width wide and 20 high. Any exception
    ''' leaves whatever sizes were already set.
    ''' </summary>
    Private Sub ResizeControl()

        Try
            Dim maxControlHeight As Integer = Math.Max(uiBaslerLED.Height, uiDescription.Height)

            Const ledSizeScalingFactor As Single = 0.6

            If Not LEDFixedSize Then
                uiBaslerLED.Size = New Size(CInt(maxControlHeight * ledSizeScalingFactor), CInt(maxControlHeight * ledSizeScalingFactor))

                uiDescription.Left = uiBaslerLED.Right + 5

                uiBaslerLED.Top = uiDescription.Top + CInt(((maxControlHeight - (maxControlHeight * ledSizeScalingFactor)) / 2)) - 1
            End If

            If ShowDescription Then
                Size = New Size(uiBaslerLED.Size.Width + 8 + uiDescription.Size.Width, maxControlHeight)
            Else
                ' With the label hidden, the width ends 2 pixels past the LED's right edge.
                uiDescription.Visible = False
                Size = New Size(uiBaslerLED.Right + 2, maxControlHeight)
            End If

            Invalidate()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub SetDescription(ByVal value As String)
        ' Unchanged text is ignored. Otherwise a call from another thread re-enters SetDescription
        ' on the UI thread, where the field and the label are updated together.
        If value <> _description Then

            ' if we are in a different thread than our parent control, invoke our 
            ' delegate method on our parent thread
            If InvokeRequired Then

                Invoke(New SetDescriptionDelegate(AddressOf SetDescription), value)

            Else
                _description = value
                uiDescription.Text = _description
            End If
        End If
    End Sub

#End Region

End Class
