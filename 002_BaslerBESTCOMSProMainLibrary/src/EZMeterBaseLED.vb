Imports System.ComponentModel
Imports Basler.ConfigSettings
Imports DevExpress.XtraEditors
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Base class for all Basler EZMeters that display a LED
''' </summary>
Public MustInherit Class EZMeterBaseLED
    Inherits EZMeterControl

    Protected Units As String

    Protected WithEvents uiBaseCaption As System.Windows.Forms.Label
    Protected WithEvents uiBaseLED As LEDUC

    ''' <summary>
    ''' List of LED Ranges (Numeric and ValueMatch)
    ''' </summary>
    Private LEDRanges As New List(Of LEDRange)
    Private _previousValue As String = String.Empty
    Private _controlStyle As EnumControlStyle
    Private _ledRange As String = String.Empty

    ''' <summary>
    ''' Describes an LEDRange
    ''' </summary>
    Private Class LEDRange
        Public LEDColor As String
        Public RangeType As EnumRangeType
        Public Lower As Double
        Public Upper As Double
        ''' <summary>
        ''' Added to both ends of a numeric range so that values equal to a bound still match.
        ''' </summary>
        Public Tolerance As Double = 0.00000000001

        ' for value matching
        Public ValueMatch As String

        Public Sub New(ByVal rlower As Double, ByVal rupper As Double, ByVal clr As String)
            Me.Lower = rlower
            Me.Upper = rupper
            Me.LEDColor = clr
            Me.RangeType = EnumRangeType.NumericRange
        End Sub

        Public Sub New(ByVal match As String, ByVal clr As String)
            Me.ValueMatch = match
            Me.LEDColor = clr
            Me.RangeType = EnumRangeType.ValueMatch
        End Sub
    End Class

    Private Enum EnumRangeType
        NumericRange = 0
        ValueMatch = 1
    End Enum

    Protected Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Derived classes must override this routine 
    ''' to set the Label
    ''' </summary>
    Public Overrides Sub Init(ByVal iapp As IApplication, ByVal proplst As List(Of DXMeterProperty))
        MyBase.Init(iapp, proplst)

        Try

            Dim mprop As DXMeterProperty = Nothing
            ' A LEDRanges entry in the property list overrides LEDRangeText. Without a
            ' ControlStyle entry, the control takes its parent's colours.
            If PropertyExists(proplst, CustomPropKey.LEDRanges, mprop) Then
                SetLEDRanges(mprop.Value)
            ElseIf Not String.IsNullOrEmpty(_ledRange) Then
                SetLEDRanges(_ledRange)
            End If

            If PropertyExists(proplst, CustomPropKey.ControlStyle, mprop) Then
                Me.ControlStyle = CInt(mprop.Value)
            ElseIf Me.Parent IsNot Nothing AndAlso Me.Parent.BackColor <> Me.BackColor Then
                Me.BackColor = Me.Parent.BackColor
                Me.ForeColor = Me.Parent.ForeColor

                uiBaseCaption.BackColor = Me.Parent.BackColor
                uiBaseCaption.ForeColor = Me.Parent.ForeColor

            End If

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

    Public Overrides Sub SetValue(ByVal Val As String, Optional ByVal context As String = "")
        Try

            ' Optimize: only set the value if it changes.
            If _previousValue = Val Then Return

            ' The unchanged-value check compares the raw value only, so the same value sent for
            ' another context is skipped as well.
            MyBase.SetValue(Val, context)

            'find out which LED to display
            Dim fLED As LEDRange = FindLED(Val)
            ' The LED is chosen from the raw value, not the DataTypeFmt-formatted one stored by
            ' the base class.
            If fLED IsNot Nothing Then
                uiBaseLED.DisplayLED(fLED.LEDColor)
            Else
                uiBaseLED.DisplayDefaultLED()
            End If
            ' This is updated last, so if anything above throws, it keeps its old value and the
            ' next call with the same value retries.
            _previousValue = Val

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Find an LED that matches this value.  
    ''' Parameter must be numeric.
    ''' </summary>
    Private Function FindLED(ByVal val As String) As LEDRange

        ' loop through all the rangest to see if thie value is
        ' within any of those ranges or matches any of those strings.
        For Each oLED As LEDRange In LEDRanges

            ' if val is a match
            If oLED.RangeType = EnumRangeType.ValueMatch Then
                ' Matches ignore case and surrounding spaces. Entries are tried in list order and
                ' the first hit wins.
                If oLED.ValueMatch.ToLower().Trim() = val.ToLower().Trim() Then
                    Return oLED
                End If
                ' if val is within the range
            ElseIf oLED.RangeType = EnumRangeType.NumericRange Then
                ' The bounds are exclusive but widened by Tolerance, so they act as inclusive.
                ' With range 0,10 the value "10" passes because 10 < 10.00000000001. Non-numeric
                ' values never match a numeric range.
                If IsNumeric(val) AndAlso CDbl(val) > (oLED.Lower - oLED.Tolerance) AndAlso CDbl(val) < (oLED.Upper + oLED.Tolerance) Then
                    Return oLED
                End If
            End If

        Next

        Return Nothing
    End Function

    Public Overrides Sub InitComplete()
        'show the text decorations
        If Me.Prop_TextDecoration IsNot Nothing AndAlso Me.Prop_TextDecoration.Initialized Then
            Me.uiBaseCaption.Text = Me.Prop_TextDecoration.Caption
            Me.Refresh()
        End If
    End Sub

    Public Overrides Sub DXEnable(ByVal enabled As Boolean)

        MyBase.DXEnable(enabled)

        If enabled = False Then
            uiBaseLED.DisplayLED(Color.Gray.ToString())
        Else
            ' Clearing _previousValue gets past the unchanged-value check, so the last value is
            ' applied again and the LED recoloured. It is applied with the default context.
            Dim prevValue As String = _previousValue
            _previousValue = Nothing
            SetValue(prevValue)
        End If
    End Sub

    Private Sub SetLEDRanges(ByVal val As String)

        Try
            'format is upper,lower,color or match,color
            'separate ranges by a semicolon
            LEDRanges.Clear()
            ' Existing ranges are cleared first. If a number fails to parse, the entries before it
            ' stay and the rest are dropped. Entries that do not split into two or three parts,
            ' such as an empty one after a trailing semicolon, are ignored.
            Dim lsts() As String = val.Split(";"c)
            For Each lst As String In lsts
                Dim parts() As String = lst.Split(","c)

                Select Case parts.Count
                    Case 2 'value match
                        Dim lr As New LEDRange(parts(0), parts(1))
                        LEDRanges.Add(lr)
                    Case 3 'numeric range
                        ' The first number becomes Upper and the second Lower, so an entry written
                        ' with the smaller number first matches no value.
                        Dim lr As New LEDRange(CDbl(parts(1)), CDbl(parts(0)), parts(2))
                        LEDRanges.Add(lr)
                End Select
            Next
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

    Enum CustomPropKey
        LEDRanges = 1001
        ControlStyle = 1002
    End Enum

    <Description("ControlStyle")>
    <Category("EZProperties")>
    <Localizable(False)>
    <DefaultValue(EnumControlStyle.Normal)>
    Public Property ControlStyle() As EnumControlStyle
        Get
            Return _controlStyle
        End Get
        Set(ByVal propval As EnumControlStyle)
            _controlStyle = propval
            ' Colours change only once the caption label exists; before that, only the style is
            ' stored.
            If Not uiBaseCaption Is Nothing Then
                Select Case _controlStyle
                    Case EnumControlStyle.Normal
                        Me.BackColor = SystemColors.Control
                        uiBaseCaption.BackColor = SystemColors.Control
                        uiBaseCaption.ForeColor = Color.Black
                    Case EnumControlStyle.BlackBackgoundWhiteText
                        Me.BackColor = Color.Black
                        uiBaseCaption.BackColor = Color.Black
                        uiBaseCaption.ForeColor = Color.White
                End Select
            End If
        End Set
    End Property

    Public Enum EnumControlStyle
        Normal = 0
        BlackBackgoundWhiteText = 1
        LED = 2
    End Enum

    <Description("LED Range (i.e. True,Green;False,Red or upper,lower,color;upper,lower,color)")>
    <Category("EZProperties")>
    <Localizable(False)>
    <DefaultValue("")>
    Public Property LEDRangeText() As String
        Get
            Return _ledRange
        End Get
        Set(ByVal Value As String)
            _ledRange = Value
            ' The ranges are parsed as soon as this is set. Init parses them again unless the
            ' property list supplies its own ranges.
            SetLEDRanges(_ledRange)
        End Set
    End Property

End Class
