' A clickable switch drawn as a single line, straight when Closed and slanted when Open. Inbound
' values arrive through DXSetValue as Boolean strings and set State, swapped when InvertLogic is
' on. A click flips the state, repaints, and then SaveData sends the matching Boolean string
' through Fnvalchanged. _dxSetValueFlag stops an inbound value from being sent straight back out.
' With InvertLogic off, "True" loads as Closed and Closed saves "True", so the round trip is
' consistent.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Public Class EZSwitchControl : Inherits EZSettingsControl


#Region " Events "
    Public Event SwitchChanged(ByVal state As SwitchState)
#End Region

#Region " Enums "
    Public Enum SwitchState
        Closed = 0
        Open
        ' DECS-2100 (016) simulation panel designer.
        SwitchOpen = Open
    End Enum

    Public Enum LineOrientation
        Horizontal = 0
        Vertical
    End Enum
#End Region

#Region " Privates "
    Private _ignoreSwitchStateChange As Boolean = False 'flag for the textchanged event so its text isn't saved if user changes the answr values in the list and sets prop value but the user does not choose that value
    Private _lineWidth As Single = 5F
    Private _orientation As LineOrientation = LineOrientation.Horizontal
    ''' <summary>
    ''' The default Open matches the DefaultValue(1) attribute on State.
    ''' </summary>
    Private _state As SwitchState = SwitchState.Open
    Private _invertlogic As Boolean = False '12/8/2014  normally an ouput value of true means the switch is closed if this property is true then if the switch is closed it returns a value of false.
    ''' <summary>
    ''' This flag is true only while DXSetValue applies an incoming value; SaveData checks it so
    ''' that value is not sent back out.
    ''' </summary>
    Private _dxSetValueFlag As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

#Region " Public Properties "

    <Description("LineWidth"),
     Category("EZProperties"),
    Localizable(False)>
    <DefaultValue(5F)>
    Public Property LineWidth() As Single
        Get
            Return _lineWidth
        End Get
        Set(ByVal value As Single)
            ' The setter does not invalidate, so a new width appears only at the next repaint.
            _lineWidth = value
        End Set
    End Property

    <Description("LineOrientation"),
     Category("EZProperties"),
    Localizable(False)>
    <DefaultValue(0)>
    Public Property Orientation() As LineOrientation
        Get
            Return _orientation
        End Get
        Set(ByVal value As LineOrientation)
            _orientation = value
            DrawState()
        End Set
    End Property

    <Description("SwitchState"),
     Category("EZProperties"),
    Localizable(False)>
    <DefaultValue(1)>
    Public Property State() As SwitchState
        Get
            Return _state
        End Get
        Set(ByVal value As SwitchState)
            _state = value
            ' State changes made through this setter request a repaint through DrawState;
            ' ToggleStateProperty bypasses this setter.
            DrawState()
        End Set
    End Property

    <Description("Text"),
     Category("EZProperties"),
    Localizable(False)>
    <DefaultValue(False)>
    Public Property IsSwitchReadOnly() As Boolean
        Get
            ' The click handler checks this read-only flag and blocks toggling when it is set.
            Return _readonly
        End Get
        Set(ByVal value As Boolean)
            _readonly = value
        End Set
    End Property


    <Description("Invert logic normally an output of true means the switch is closed. if this is set to true and output of true means the switch is open"),
     Category("EZProperties"),
    Localizable(False)>
    <DefaultValue(False)>
    Public Property InvertLogic() As Boolean
        Get
            Return _invertlogic
        End Get
        Set(ByVal value As Boolean)
            _invertlogic = value
        End Set
    End Property


#End Region


#Region " overrides "

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' The switch line is drawn first and the border after it, so the border stays on top.
        DrawLine(e)
        DrawBorder(e)
    End Sub
#End Region

#Region " Private methods  "

    Private Sub DrawBorder(ByVal e As PaintEventArgs)
        If Not ShowErrBorder Then
            Using p As Pen = New Pen(Color.Black, _lineWidth)
                Dim g As Graphics = e.Graphics
                Using pen As Pen = New Pen(Color.DarkGray, 1.0F)
                    pen.DashCap = System.Drawing.Drawing2D.DashCap.Flat
                    pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                    ' The dotted rectangle is inset by one pixel: on a 100x40 control it spans x 1
                    ' to 99 and y 1 to 39.
                    g.DrawRectangle(pen, New Rectangle(1, 1, Me.Width - 2, Me.Height - 2))
                End Using
            End Using
        End If
    End Sub


    Private Sub DrawLine(ByVal e As PaintEventArgs)
        Try
            Using clr As Pen = New Pen(Color.Black, _lineWidth)
                Dim x1 As Integer
                Dim x2 As Integer
                Dim y1 As Integer
                Dim y2 As Integer

                ' A disabled switch is drawn in the system gray text color instead of black.
                If Not (Me.Enabled) Then
                    clr.Color = SystemColors.GrayText
                End If
                Dim g As Graphics = e.Graphics()
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.PageUnit = GraphicsUnit.Pixel
                Dim iLineWid As Integer = CInt(_lineWidth)
                ' Horizontal example on a 100x40 control: Closed draws (0,20) to (100,20); Open
                ' draws (0,20) to (100,5), a line rising to the right.
                If _orientation = LineOrientation.Horizontal Then
                    'draw horizontal line 
                    If Me.State = SwitchState.Closed Then
                        x1 = 0
                        y1 = Me.Height \ 2
                        x2 = Me.Width
                        y2 = Me.Height \ 2
                    Else 'state must be open
                        x1 = 0
                        x2 = Me.Width
                        y1 = Me.Height \ 2
                        y2 = 5

                    End If
                    g.DrawLine(clr, x1, y1, x2, y2)
                Else
                    'draw vertical line 
                    If Me.State = SwitchState.Closed Then
                        x1 = Me.Width \ 2
                        x2 = Me.Width \ 2
                        y1 = 0
                        y2 = Me.Height
                    Else 'state must be open
                        x1 = Me.Width \ 2
                        x2 = Me.Width - 5
                        y1 = 0
                        y2 = Me.Height
                    End If
                    g.DrawLine(clr, x1, y1, x2, y2)
                End If
            End Using
        Catch ex As Exception
            ' Drawing errors are logged here and go no further than this method.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Private Sub SwitchControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        If Not _readonly Then
            ToggleState()
        End If
    End Sub

    Private Sub DrawState()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Boolean.TryParse accepts "True" or "False" in any letter case. Other text, such as "1" or
    ''' "0", leaves State unchanged, but the base DXSetValue still runs in the Finally block.
    ''' </summary>
    Public Overrides Sub DXSetValue(val As String, Optional context As String = "")

        _dxSetValueFlag = True
        Try
            'master switch uses strings of true or false for its switch state and not a "0" "1"
            Dim rtn As Boolean = False
            If Boolean.TryParse(val, rtn) Then
                ' With InvertLogic set, "True" maps to Open and "False" to Closed; otherwise the
                ' mapping is the reverse.
                If _invertlogic = False Then
                    If rtn Then
                        Me.State = SwitchState.Closed
                    Else
                        Me.State = SwitchState.Open
                    End If
                Else
                    If rtn Then
                        Me.State = SwitchState.Open
                    Else
                        Me.State = SwitchState.Closed
                    End If
                End If
            End If

        Catch ex As Exception

        Finally
            MyBase.DXSetValue(val, context) 'make sure the base method gets called
        End Try
        _dxSetValueFlag = False
    End Sub

    Protected Overridable Sub ToggleState()
        ' ToggleStateProperty writes _state directly, skipping the setter's Invalidate, so Refresh
        ' repaints at once before SaveData reports the new value.
        ToggleStateProperty()
        Me.Refresh()
        SaveData()
    End Sub

    Protected Sub ToggleStateProperty()
        If Me.State = SwitchState.Closed Then
            _state = SwitchState.Open
        Else
            _state = SwitchState.Closed
        End If
    End Sub

#End Region

#Region " Interface Methods "

    Public Function SaveData() As Boolean
        'switch states are either true (on) or false (off)
        If Not _dxSetValueFlag AndAlso CanSave() Then
            Dim rtn As String
            ' Open saves Boolean.FalseString and Closed saves Boolean.TrueString, reversed when InvertLogic is set.
            If (Me._state = SwitchState.Open) Xor _invertlogic Then
                rtn = [Boolean].FalseString
            Else
                rtn = [Boolean].TrueString
            End If
            ' The handler receives the Boolean string and this control, and EvtDataSaved runs only
            ' after that call.
            Fnvalchanged.Invoke(rtn, Me)
            EvtDataSaved()
        End If

    End Function

#End Region

End Class
