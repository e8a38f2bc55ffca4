' A meter display with a caption label, two value columns (uiValue and uiCalculated) and a units
' label. Init gathers custom string properties as flags, and InitComplete, after the base setup,
' uses the text decoration and those flags to hide labels by clearing their text and painting
' their foreground in their background color. SetValue formats each incoming value and hands it to
' the base class with its context. Once two values are held, it writes the "Per Unit" one to the
' first column and the "Rated" one to the second, then clears the store so the next pair starts
' fresh.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary

Public Class EZMeterTextTriColumn

    ''' <summary>
    ''' Captured from uiCalculated before any hiding, so a label hidden by painting it in its
    ''' background color can be given readable text again.
    ''' </summary>
    Private originalTextColor As Color
    ''' <summary>
    ''' Context names SetValue uses to read back the stored pair, one for each value column.
    ''' </summary>
    Private Const Context_PU As String = "Per Unit"
    Private Const Context_Rated As String = "Rated"

    ''' <summary>
    ''' Names compared against custom string properties in InitComplete. HIDE checks run after SHOW
    ''' checks, so HIDE wins when both names are present.
    ''' </summary>
    Private Const HIDE_CAPTION As String = "HideCaption"
    Private Const SHOW_CAPTION As String = "ShowCaption"
    Private Const HIDE_UNITS As String = "HideUnits"
    Private Const SHOW_UNITS As String = "ShowUnits"
    ''' <summary>
    ''' If true, SHOW CAPTION is set
    ''' </summary>
    Dim dictCustom As New Dictionary(Of String, Boolean)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControls()

    End Sub

    Private Sub InitControls()

        ' Makes uiBaseValue refer to uiValue, so anything written through uiBaseValue appears in
        ' the first column.
        uiBaseValue = uiValue
        ' Must follow InitializeComponent so the designer's color is the one recorded.
        originalTextColor = uiCalculated.ForeColor

    End Sub

    Public Overrides Sub Init(app As IApplication, proplst As Generic.List(Of DXMeterProperty))
        MyBase.Init(app, proplst)
        ' A Nothing list is skipped. Each CustomString value becomes a key with True, so the
        ' presence of a key is what acts as the flag.
        If proplst IsNot Nothing Then
            For Each dxProp As DXMeterProperty In proplst
                Select Case dxProp.PropertyType
                    Case ControlPropertyName.CustomString
                        ' Dictionary.Add throws on a duplicate key, so the same custom string
                        ' listed twice makes Init fail.
                        dictCustom.Add(dxProp.Value, True)
                End Select
            Next

        End If

    End Sub

    Public Overrides Sub InitComplete()
        Call MyBase.InitComplete()

        'USE TWO COLUMNS when the units property has been assigned.
        If Prop_TextDecoration IsNot Nothing Then
            ' VB treats a Nothing string as equal to String.Empty, so both tests are True for
            ' missing units. The rated column is then hidden by color but stays in the layout.
            ' With Units "V", uiUnit shows "V".
            If (Prop_TextDecoration.Units Is Nothing Or Prop_TextDecoration.Units = String.Empty) Then
                uiCalculated.ForeColor = uiCalculated.BackColor
                uiUnit.Text = String.Empty
            Else
                uiUnit.Text = Prop_TextDecoration.Units
            End If

            uiCaption.Text = Prop_TextDecoration.Caption

        Else
            ' Without a text decoration, the rated column gets back its captured color and is
            ' enabled.
            uiCalculated.ForeColor = originalTextColor
            uiCalculated.Enabled = True

        End If

        ' Check the list of custom dx properties
        If dictCustom IsNot Nothing Then
            ' isShown is reused as the output of all four lookups and is read only when
            ' TryGetValue returned True.
            Dim isShown As Boolean = False
            If (dictCustom.TryGetValue(SHOW_UNITS, isShown)) Then
                If (isShown) Then
                    uiUnit.ForeColor = originalTextColor
                Else
                    uiUnit.ForeColor = uiUnit.BackColor
                    uiUnit.Text = String.Empty
                End If
            End If
            ' AndAlso means the caption is hidden only when the key exists and holds False.
            If (dictCustom.TryGetValue(SHOW_CAPTION, isShown) AndAlso Not isShown) Then
                uiCaption.ForeColor = uiCaption.BackColor
                uiCaption.Text = String.Empty
            End If

            ' Runs after the SHOW_UNITS check, so when both keys are present the units end up
            ' hidden.
            If (dictCustom.TryGetValue(HIDE_UNITS, isShown)) Then
                If (isShown) Then
                    uiUnit.ForeColor = uiUnit.BackColor
                    uiUnit.Text = String.Empty
                Else
                    uiUnit.ForeColor = originalTextColor '"Shows the units"
                End If
            End If
            If (dictCustom.TryGetValue(HIDE_CAPTION, isShown)) Then
                If (isShown) Then
                    uiCaption.ForeColor = uiCaption.BackColor
                    uiCaption.Text = String.Empty 'Just to make sure we don't show it
                End If
            End If
        End If

    End Sub

    Public Overrides Sub SetValue(ByVal val As String, Optional ByVal context As String = "")

        ' Formatting happens before storing, so the values read back are already formatted.
        If Me.Prop_DataTypeFmt IsNot Nothing Then
            val = Me.Prop_DataTypeFmt.Format(val)
        End If

        MyBase.SetCurrentValue(val, context)

        Try

            ' Example: a call with context "Per Unit" followed by one with "Rated" brings the
            ' count to 2, fills both labels and empties the store. Exceptions are logged instead
            ' of thrown.
            If MyBase.CurrentValues.Count = 2 Then
                Me.uiBaseValue.Text = MyBase.GetCurrentValue(Context_PU)
                Me.uiCalculated.Text = MyBase.GetCurrentValue(Context_Rated)
                MyBase.CurrentValues.Clear()
            End If

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Writes the label directly. After InitComplete has hidden the caption by color, new text set
    ''' here stays painted in the background color.
    ''' </summary>
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    Public Property Caption() As String
        Set(ByVal Value As String)
            uiCaption.Text = Value
        End Set
        Get
            Return uiCaption.Text
        End Get
    End Property

    ''' <summary>
    ''' Toggles Visible, which is separate from the color-based hiding in InitComplete, so the
    ''' caption shows only if both allow it.
    ''' </summary>
    <Description("Shows or Hides the Caption")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    Public Property ShowCaption() As Boolean
        Set(ByVal Value As Boolean)
            uiCaption.Visible = Value
        End Set
        Get
            Return uiCaption.Visible
        End Get
    End Property

    <Description("Shows or Hides the Units")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    Public Property ShowUnits() As Boolean
        Set(ByVal Value As Boolean)
            uiUnit.Visible = Value
        End Set
        Get
            Return uiUnit.Visible
        End Get
    End Property

    <Description("Shows or Hides the first column")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    Public Property ShowPerUnitValues() As Boolean
        Set(ByVal Value As Boolean)
            ' uiValue is the label SetValue fills through uiBaseValue.
            uiValue.Visible = Value
        End Set
        Get
            Return uiValue.Visible
        End Get
    End Property

    <Description("Shows or Hides the second column")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    Public Property ShowRatedValues() As Boolean
        Set(ByVal Value As Boolean)
            uiCalculated.Visible = Value
        End Set
        Get
            Return uiCalculated.Visible
        End Get
    End Property

    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    Public Property Units() As String
        Set(ByVal Value As String)
            uiUnit.Text = Value
        End Set
        Get
            Return uiUnit.Text
        End Get
    End Property

    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(True)>
    Public Property RatedValue() As String
        Set(ByVal Value As String)
            ' The next complete pair in SetValue overwrites this text.
            uiCalculated.Text = Value
        End Set
        Get
            Return uiCalculated.Text
        End Get
    End Property

    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(True)>
    Public Property PerUnitValue() As String
        Set(ByVal Value As String)
            uiValue.Text = Value
        End Set
        Get
            Return uiValue.Text
        End Get
    End Property
#End Region


End Class
