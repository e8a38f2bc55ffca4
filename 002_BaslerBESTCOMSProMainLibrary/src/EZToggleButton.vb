' Drives an on/off pair of buttons through a guarded two-stage action. A click is ignored while
' PerformingAction is set; otherwise the matching button starts flashing on uiTmr and the action
' either runs at once (ActionDelay of 0, OnClicked or OffClicked) or after a one-shot
' _tmrPerformAction tick (the parameterless TimerPerformAction hook). PerformActionBegin and
' PerformActionEnd bracket each action, so overrides must call the base versions or the click
' guard breaks. Nothing here leaves the flashing Turning state; flashing stops only when
' SetDisplayMode is later called with None, On or Off.
Partial Public Class EZToggleButton

    Public Sub New()
        'Must be done first
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Used as a one-shot delay: the click handlers enable it and its tick handler disables it
    ''' before doing anything else.
    ''' </summary>
    Private WithEvents _tmrPerformAction As Timer = New Timer
    ''' <summary>
    ''' Direction saved at click time, so the delayed tick knows which action it is finishing.
    ''' </summary>
    Private _tmrActionMode As EzToggleButtonMode

    Protected Property PerformingAction As Boolean
    ''' <summary>
    ''' Zero selects the immediate path in the click handlers. Only nonzero values reach the timer
    ''' interval, so setting zero leaves the old interval, which that path never uses.
    ''' </summary>
    Protected Property ActionDelay As Integer
        Set(ByVal value As Integer)
            _ActionDelay = value
            If value <> 0 Then
                _tmrPerformAction.Interval = value
            End If
        End Set
        Get
            Return _ActionDelay
        End Get
    End Property

    Private _ActionDelay As Integer = 0
    Private _currentMode As EzToggleButtonMode = EzToggleButtonMode.None

    ''' <summary>
    ''' Only stores the mode; unlike SetDisplayMode it does not start or stop flashing or recolor
    ''' the buttons.
    ''' </summary>
    Public Property CurrentMode() As EzToggleButtonMode
        Get
            Return Me._currentMode
        End Get
        Set(ByVal value As EzToggleButtonMode)
            Me._currentMode = value
        End Set
    End Property


    ''' <summary>
    ''' Disables both buttons after the base read-only handling, so no click can start an action.
    ''' </summary>
    Public Overrides Sub DXReadOnly(ByVal ro As Boolean)

        MyBase.DXReadOnly(ro)

        uiOn.Enabled = Not ro
        uiOff.Enabled = Not ro

    End Sub

    Protected Overridable Sub PerformActionBegin()
        PerformingAction = True

    End Sub

    Protected Overridable Sub OnClicked()

    End Sub

    Protected Overridable Sub OffClicked()

    End Sub

    Protected Overridable Sub TimerPerformAction()

    End Sub

    Protected Overridable Sub PerformActionEnd()
        PerformingAction = False

    End Sub

    ''' <summary>
    ''' Steps, e.g. with ActionDelay 500: guard, begin, On button starts flashing, and 500 ms later
    ''' the tick runs the hook and ends the action. With ActionDelay 0, OnClicked and
    ''' PerformActionEnd run before this handler returns.
    ''' </summary>
    Private Sub uiOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOn.Click

        If PerformingAction Then
            Exit Sub
        End If

        PerformActionBegin()

        SetDisplayMode(EzToggleButtonMode.TurningOn)

        If ActionDelay = 0 Then

            OnClicked()
            PerformActionEnd()

        Else

            _tmrActionMode = EzToggleButtonMode.TurningOn
            _tmrPerformAction.Enabled = True

        End If


    End Sub

    Private Sub uiOff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOff.Click

        If PerformingAction Then
            Exit Sub
        End If

        PerformActionBegin()

        SetDisplayMode(EzToggleButtonMode.TurningOff)

        If ActionDelay = 0 Then

            OffClicked()
            PerformActionEnd()

        Else

            _tmrActionMode = EzToggleButtonMode.TurningOff
            _tmrPerformAction.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Overloads the parameterless hook by signature. Both directions call the same hook, so an
    ''' override tells them apart through CurrentMode, which is set just before the call.
    ''' </summary>
    Private Sub TimerPerformAction(ByVal sender As Object, ByVal e As System.EventArgs) Handles _tmrPerformAction.Tick


        ' Disabled first so the tick fires only once per click.
        _tmrPerformAction.Enabled = False

        If _tmrActionMode = EzToggleButtonMode.TurningOn Then

            CurrentMode = EzToggleButtonMode.TurningOn

            TimerPerformAction()
            PerformActionEnd()

        ElseIf _tmrActionMode = EzToggleButtonMode.TurningOff Then

            CurrentMode = EzToggleButtonMode.TurningOff

            TimerPerformAction()
            PerformActionEnd()

        End If


    End Sub

#Region "Resource Management"

    ''' <summary>
    ''' Releases only the delay timer; uiTmr is not touched here.
    ''' </summary>
    Private Sub LocalDispose()

        If _tmrPerformAction IsNot Nothing Then
            _tmrPerformAction.Stop()
            _tmrPerformAction.Dispose()
        End If

    End Sub

#End Region

#Region "EZSettings"

    Private _captionOn As String = MLString.ml_string(358, "On")

    <System.ComponentModel.Description("CaptionOn"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue("On")> _
    Public Property CaptionOn() As String
        Set(ByVal value As String)
            _captionOn = value

            ' Three leading spaces leave room for the button image. The field keeps the unpadded
            ' text, and changing ShowImages later does not re-pad text already shown.
            If _ShowImages Then
                value = String.Format("   {0}", value)
            End If


            uiOn.Text = value

        End Set
        Get
            Return _captionOn
        End Get
    End Property

    Private _captionOff As String = MLString.ml_string(359, "Off")

    <System.ComponentModel.Description("CaptionOff"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue("Off")> _
    Public Property CaptionOff() As String
        Set(ByVal value As String)
            _captionOff = value

            If _ShowImages Then
                value = String.Format("   {0}", value)
            End If

            uiOff.Text = value

        End Set
        Get
            Return _captionOff
        End Get
    End Property

    Private _tooltipOn As String = String.Empty

    <System.ComponentModel.Description("Button On Tool Tip"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue("")> _
    Public Property ButtonToolTipOn() As String
        Set(ByVal value As String)
            _tooltipOn = value
            uiOnToolTip.SetToolTip(uiOn, _tooltipOn)
        End Set
        Get
            Return _tooltipOn
        End Get
    End Property

    Private _tooltipOff As String = String.Empty

    <System.ComponentModel.Description("Button Off Tool Tip"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue("")> _
    Public Property ButtonToolTipOff() As String
        Set(ByVal value As String)
            _tooltipOff = value
            uiOffToolTip.SetToolTip(uiOff, _tooltipOff)
        End Set
        Get
            Return _tooltipOff
        End Get
    End Property

    Private _flashRate As Integer = 250

    <System.ComponentModel.Description("FlashRate (Milliseconds)"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue("250")> _
    Public Property FlashRate() As Integer
        Set(ByVal value As Integer)
            ' Sets the flash tick interval; one full blink (flash color, then background) takes
            ' two ticks, e.g. 500 ms at the default 250.
            _flashRate = value
            uiTmr.Interval = _flashRate
        End Set
        Get
            Return _flashRate
        End Get
    End Property

    Private _flashOnColor As Color = Color.Lime

    <System.ComponentModel.Description("Flash On Color"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue(GetType(Color), "Color.Lime")> _
    Public Property FlashOnColor() As Color
        Set(ByVal value As Color)
            ' Read on every flash tick, so a change shows on the next tick; OnColor and OffColor
            ' are read only when SetDisplayMode next runs.
            _flashOnColor = value
        End Set
        Get
            Return _flashOnColor
        End Get
    End Property

    Private _flashOffColor As Color = Color.Red

    <System.ComponentModel.Description("Flash Off Color"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue(GetType(Color), "Color.Red")> _
    Public Property FlashOffColor() As Color
        Set(ByVal value As Color)
            _flashOffColor = value
        End Set
        Get
            Return _flashOffColor
        End Get
    End Property

    Private _OnColor As Color = Color.Lime

    <System.ComponentModel.Description("Flash On Color"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue(GetType(Color), "Color.Lime")> _
    Public Property OnColor() As Color
        Set(ByVal value As Color)
            _OnColor = value
        End Set
        Get
            Return _OnColor
        End Get
    End Property

    Private _OffColor As Color = Color.Red

    <System.ComponentModel.Description("Flash Off Color"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue(GetType(Color), "Color.Red")> _
    Public Property OffColor() As Color
        Set(ByVal value As Color)
            _OffColor = value
        End Set
        Get
            Return _OffColor
        End Get
    End Property

    Private _ShowImages As Boolean = True

    <System.ComponentModel.Description("Show Images"), _
    System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(True), _
    System.ComponentModel.DefaultValue(GetType(Boolean), "True")> _
    Public Property ShowImages() As Boolean
        Set(ByVal value As Boolean)
            ' Only stores the flag; it affects later caption sets and SetButtonState calls.
            _ShowImages = value
        End Set
        Get
            Return _ShowImages
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Turning modes reset both buttons to normal and start flashing; On and Off stop flashing and
    ''' mark one button with its color and image. None stops flashing and clears both buttons.
    ''' </summary>
    Public Overridable Sub SetDisplayMode(ByVal mode As EzToggleButtonMode)
        _currentMode = mode

        Select Case mode
            Case EzToggleButtonMode.None
                uiTmr.Enabled = False
                SetButtonStateNormal(uiOn)
                SetButtonStateNormal(uiOff)
            Case EzToggleButtonMode.TurningOn
                SetButtonStateNormal(uiOn)
                SetButtonStateNormal(uiOff)
                uiTmr.Enabled = True
            Case EzToggleButtonMode.TurningOff
                SetButtonStateNormal(uiOn)
                SetButtonStateNormal(uiOff)
                uiTmr.Enabled = True
            Case EzToggleButtonMode.On
                uiTmr.Enabled = False
                SetButtonState(uiOn, True, Me._OnColor)
                SetButtonStateNormal(uiOff)
            Case EzToggleButtonMode.Off
                uiTmr.Enabled = False
                SetButtonState(uiOff, True, Me._OffColor)
                SetButtonStateNormal(uiOn)
        End Select

    End Sub

    ''' <summary>
    ''' Only the button for the current Turning mode flashes; in other modes a tick does nothing.
    ''' </summary>
    Private Sub uiTmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTmr.Tick

        Select Case _currentMode
            Case EzToggleButtonMode.TurningOn
                ToggleColor(uiOn, _flashOnColor)
            Case EzToggleButtonMode.TurningOff
                ToggleColor(uiOff, _flashOffColor)
        End Select

    End Sub

    Private BTNBKGRD As Color = Color.WhiteSmoke

    Private Sub ToggleColor(ByVal ctrl As Button, ByVal clr As Color)

        ' From WhiteSmoke with Lime, the first tick sets Lime and the next sets WhiteSmoke again.
        ' A flash color equal to BTNBKGRD gives no visible flashing.
        If ctrl.BackColor <> clr Then
            ctrl.BackColor = clr
        Else
            ctrl.BackColor = BTNBKGRD
        End If

    End Sub

    Private Sub SetButtonStateNormal(ByVal ctrl As Button)

        SetButtonState(ctrl, False, BTNBKGRD)

    End Sub


    ''' <summary>
    ''' The inactive branch always paints Color.WhiteSmoke whatever activeclr is passed; the active
    ''' branch uses activeclr and the first image in uiImages. Images change only while ShowImages
    ''' is true, so with it off a button keeps whatever image it last had.
    ''' </summary>
    Private Sub SetButtonState(ByVal ctrl As Button, ByVal active As Boolean, ByVal activeclr As Color)

        If active = False Then
            If _ShowImages = True Then
                ctrl.Image = Nothing
            End If
            ctrl.BackColor = Color.WhiteSmoke
        Else
            If _ShowImages = True Then
                ctrl.Image = uiImages.Images.Item(0)
            End If
            ctrl.BackColor = activeclr
        End If

    End Sub

End Class
