Imports Basler.BESTCOMSPro.Utilities
Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' Project	 : BESTCOMSPro_Custom_Controls
''' Class	 : BaslerMeterValue
'''
''' ---------------------------------------------------------------------------
''' <summary>
'''  This control contains a label to show a value and another label
'''   to show the data description.  The description is placed next to
'''   the value and the control is sized to fit both labels.
''' </summary>
''' -----------------------------------------------------------------------------
Public Class BaslerMeterValue
    Implements IColumnControl, ICompatibilityControl, IObjDefs

    ''' <summary>
    ''' Gap in pixels between the value and description labels; ResizeControl also adds it to the
    ''' control width.
    ''' </summary>
    Public Const VALUE_DESCRIPTION_SPACING As Integer = 8

#Region "Private Fields"

    Private _oldValue As String = String.Empty
    Private _updateRequired As Boolean = False
    Private _displayRangeCollection As DisplayRange()

#End Region

#Region "Constructor"

    Public Sub New()
        '
        ' The InitializeComponent() call is required for Windows Forms designer support.
        '
        InitializeComponent()
    End Sub

#End Region

#Region "Public Properties"

#Region "Description Parameter"

    '! Description Property Definition
    <Category("Basler Properties"), DefaultValue("#description"), Description("Description for Label"), Localizable(True)> _
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            SetDescription(value)
        End Set
    End Property
    Dim _description As String = String.Empty

#End Region

#Region "FormatString Parameter"

    '! FormatString Property Definition
    <Category("Basler Properties"), DefaultValue("#0"), Description("Gets the pattern for formatting values.")> _
    Public Property FormatString() As String
        Get
            Return _formatStr
        End Get
        Set(ByVal value As String)
            _formatStr = value
        End Set
    End Property
    Dim _formatStr As String = "#0"

#End Region

#Region "Units Parameter"
    '! Units Property Definition
    <Category("Basler Properties"), DefaultValue("#units"), Description("Units for Label")> _
    Public Property Units() As String
        Get
            Return _units
        End Get
        Set(ByVal value As String)
            _units = value
            ' Forces the next UpdateValue to redraw even if the data is unchanged.
            _updateRequired = True
        End Set
    End Property
    Dim _units As String = String.Empty
#End Region

#Region "UseDescription Parameter" '! UseDescription Property Definition
    <Category("Basler Properties"), DefaultValue("TRUE"), Description("Boolean which determines whether description is used")> _
    Public Property UseDescription() As Boolean
        Get
            Return _useDescription
        End Get
        Set(ByVal value As Boolean)
            _useDescription = value
            ' Goes through SetDescription after the flag is cleared, so the label is emptied;
            ' setting the flag back to True does not restore the old text.
            If Not value Then Description = String.Empty
        End Set
    End Property
    Dim _useDescription As Boolean = True
#End Region

#Region "Value Parameter"

    '! Value Property Definition
    <Category("Basler Properties"), DefaultValue("#value"),
    Description("Item Value.  Run-time method 'UpdateValue()' is available for optional formatting.")> _
    Public Property Value() As String
        Get
            ' Returns the shown text, which after UpdateValue includes the units, not the raw
            ' data.
            Return Me.uiValue.Text
        End Get
        Set(ByVal value As String)
            SetValue(value)
        End Set
    End Property

#End Region

#Region "Value Length Property"

    '! ValueLength Property
    <Category("Basler Properties"),
    Description("Item Value.  Run-time method 'UpdateValue()' is available for optional formatting.")>
    Public Property ValueLength() As Integer
        Get
            Return uiValue.Width
        End Get
        Set(ByVal _Width As Integer)
            uiValue.Width = _Width
            ' The whole control resizes: a value 60 wide and a description 100 wide give a width
            ' of 60 + 8 + 100 = 168 and the taller label's height.
            ResizeControl()
        End Set
    End Property

#End Region

#Region "Strings"

    ''' <summary>
    ''' Gets or sets the values to be displayed.
    ''' </summary>
    <Category("Basler Properties"), DefaultValue(""), _
    Editor(GetType(System.ComponentModel.Design.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Strings() As ICollection
        Get
            Return _strings
        End Get
        Set(ByVal _Value As ICollection)
            _strings = _Value
        End Set
    End Property
    Dim _strings As ICollection

#End Region

#Region "DisplayRangeCollection"

    <Category("Basler Properties"), DefaultValue("")>
    Public Property DisplayRangesCollection As DisplayRange()
        Get
            Return _displayRangeCollection
        End Get
        Set(ByVal value As DisplayRange())
            _displayRangeCollection = value
        End Set
    End Property
#End Region

#Region "OutOfRangeValue"

    <Category("Basler Properties"), DefaultValue("---"), Description("String to display if the value is not within any valid display range")>
    Public Property OutOfRangeValue As String
        Get
            Return _outOfRangeValue
        End Get
        Set(ByVal value As String)
            _outOfRangeValue = value
        End Set
    End Property
    Private _outOfRangeValue As String = "---"

#End Region

#Region "Column Number"
    ''' <summary>
    ''' Gets or sets the column number the control is in.
    ''' </summary>
    ''' <remarks>
    ''' This property is only used if the control is contained in a dialog box.
    ''' </remarks>
    <Category("Basler Properties"), DefaultValue(1), Description("Column number the control is in.")> _
    Public Property ColumnNumber() As Integer Implements IColumnControl.ColumnNumber
        Get
            Return _columnNumber
        End Get
        Set(ByVal Value As Integer)
            ' Values below 1, including 0 and negatives, are stored as 1.
            If Value < 1 Then
                _columnNumber = 1
            Else
                _columnNumber = Value
            End If
        End Set
    End Property
    Private _columnNumber As Integer = 1
#End Region

#Region "NeedsSpaceForErrorProvider"
    ''' <summary>
    ''' Boolean flag set by product accordingly. Necessary for HMI compatibility.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property NeedsSpaceForErrorProvider() As Boolean Implements IColumnControl.NeedsSpaceForErrorProvider
        Get
            ' Always False for this control.
            Return False
        End Get
    End Property

#End Region

#End Region

#Region "Compatibility"

    Private WithEvents _compatibilityHelper As New CompatibilityHelper(AddressOf MyBase.OnEnabledChanged, AddressOf MyBase.OnParentEnabledChanged)


    ''' <summary>
    ''' Compatibility flag. Set by product if instantiated control is not compatible with the product.
    ''' </summary>
    <Browsable(False), DefaultValue(True)> _
    Public Property IsCompatible As Boolean Implements ICompatibilityControl.IsCompatible
        Get
            Return _compatibilityHelper.IsCompatible
        End Get
        Set(ByVal value As Boolean)
            _compatibilityHelper.IsCompatible = value
        End Set
    End Property

    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnEnabledChanged(e, Me.Enabled)
    End Sub

    Protected Overrides Sub OnParentEnabledChanged(ByVal e As System.EventArgs)
        _compatibilityHelper.OnParentEnabledChanged(e)
    End Sub

    Private Sub _compatibilityHelper_SetEnabled(enabled As Boolean) Handles _compatibilityHelper.SetEnabled
        Me.Enabled = enabled
    End Sub

#End Region
#Region "Hidden Parameters"

    '! Text Property Definition
    Public Overrides Property Text() As String
        Get
            ' Returns the description text; setting Text always throws, so Description must be
            ' used instead.
            Return Me.uiDescription.Text
        End Get
        Set(ByVal value As String)
            'Text not used in this control
            Throw New Exception(MLString.ml_string(19, "Text property is Read-Only!  Use Description property to set Text."))
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Assigns a tool tip caption to the value label.
    ''' </summary>
    ''' <param name="thisToolTip">the tool tip component to use</param>
    ''' <param name="caption">the text of the tool tip</param>
    Public Sub CreateToolTip(ByRef thisToolTip As ToolTip, caption As String)
        Dim thisControl As Control

        thisControl = uiValue

        ' Only the value label gets the tip; the description label and the control itself have
        ' none.
        thisToolTip.SetToolTip(thisControl, caption)
    End Sub

    ''' <summary>
    ''' Updates the value label at run time.
    ''' </summary>
    ''' <param name="data">value to display</param>
    ''' <param name="formatStr">pattern for formatting the value {"#0"}</param>
    ''' <param name="showUnits">whether the units are appended [True]</param>
    ''' <remarks>
    '''  Insure control is updated only if data changed or
    '''  Units changed (UpdateRequired)
    ''' </remarks>
    Public Delegate Sub UpdateValueDelegate(data As String, formatStr As String, showUnits As Boolean)

    Public Sub UpdateValue(data As String, Optional formatStr As String = "#0", Optional showUnits As Boolean = True)
        ' Skips the update when the raw data matches the last shown data and the units are
        ' unchanged; a new formatStr or showUnits alone does not redraw.
        If Not (_oldValue = data And Not _updateRequired) Then  ' If Updating Required
            If InvokeRequired Then
                ' Invoke blocks until the UI thread has run the call, which repeats the change
                ' check there.
                Invoke(New UpdateValueDelegate(AddressOf UpdateValue), data, formatStr, showUnits)
            Else
                ' Cleared before the conversion: CDbl throws InvalidCastException on text that is
                ' not numeric, and then the flag stays cleared while _oldValue keeps the previous
                ' data.
                _updateRequired = False
                Dim val As Double = CDbl(FormatUtils.SetDecimalSeparator(data))
                If showUnits Then
                    ' GetFormatedValue can replace _units with the matching range's unit, so the
                    ' units must be appended after this call, not before.
                    Dim formatedValue As String = GetFormatedValue(val, formatStr)
                    ' The out-of-range marker is shown without units.
                    If (formatedValue = _outOfRangeValue) Then
                        uiValue.Text = formatedValue
                    Else
                        uiValue.Text = formatedValue + " " + _units
                    End If
                Else
                    uiValue.Text = GetFormatedValue(val, formatStr)
                End If
                ' Records the raw data, not the formatted text, for the next change check.
                _oldValue = data
            End If
        End If
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Handles a change of the control font.
    ''' </summary>
    ''' <param name="sender">Determines which object calls the function.</param>
    ''' <param name="e">Event data.</param>
    ''' <remarks>
    '''  Insures that Value and Description fonts are same as the control font setting.
    ''' </remarks>
    Private Sub BaslerMeterValue_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        uiDescription.Font = Me.Font
        ' The value label keeps its own font name, takes the control's font size and is always
        ' bold.
        uiValue.Font = New Font(Me.uiValue.Font.Name, Me.Font.Size, FontStyle.Bold)
        ResizeControl()
    End Sub

    ''' <summary>
    ''' Handles a resize of the control.
    ''' </summary>
    ''' <param name="sender">Determines which object calls the function.</param>
    ''' <param name="e">Event data.</param>
    ''' <remarks>
    '''  Needed to refresh Value and Description labels.
    ''' </remarks>
    Private Sub BaslerMeterValue_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Invalidate()
    End Sub

    ''' <summary>
    ''' Handles a size change of the control.
    ''' </summary>
    ''' <param name="sender">Determines which object calls the function.</param>
    ''' <param name="e">Event data.</param>
    ''' <remarks>
    '''  Needed to refresh Value and Description labels.
    ''' </remarks>
    Private Sub BaslerMeterValue_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Invalidate()
    End Sub

    ''' <summary>
    ''' Converts and formats a value according to the display ranges.
    ''' </summary>
    ''' <param name="value">the value to format</param>
    ''' <param name="formatStr">pattern for formatting code</param>
    ''' <returns>Formated Value</returns>
    Private Function GetFormatedValue(ByVal value As Double, Optional formatStr As String = "#0") As String
        Dim adjustedValue As Double = value
        Dim formatedValue As String = String.Empty
        Dim isInRange As Boolean = False
        ' Nothing means no conversion and every value is in range; an empty array instead shows
        ' OutOfRangeValue for every value. NaN fails every bound, so it is out of range whenever
        ' ranges are set.
        If _displayRangeCollection IsNot Nothing Then ' if they don't set the DisplayRangeCollection, the data isn't adjusted at all
            ' The first matching range wins, so with overlapping ranges their order decides the
            ' unit and conversion.
            For Each displayRange As DisplayRange In _displayRangeCollection
                Dim isMinOK As Boolean
                If displayRange.IsMinInclusive Then
                    ' Bounds test the unconverted value: with Min 0 exclusive, 0 fails here but
                    ' 0.001 passes.
                    isMinOK = CType(IIf(value >= displayRange.Min, True, False), Boolean)
                Else
                    isMinOK = CType(IIf(value > displayRange.Min, True, False), Boolean)
                End If

                Dim isMaxOK As Boolean
                If displayRange.IsMaxInclusive Then
                    isMaxOK = CType(IIf(value <= displayRange.Max, True, False), Boolean)
                Else
                    isMaxOK = CType(IIf(value < displayRange.Max, True, False), Boolean)
                End If

                If (isMinOK And isMaxOK) Then
                    ' This overwrites the Units setting and stays after the value leaves the
                    ' range; unlike the Units setter it does not set _updateRequired.
                    _units = displayRange.Unit
                    ' Shown value = value * ConversionMultiplier + ConversionAdder, so 100 with
                    ' multiplier 1.8 and adder 32 gives 212.
                    adjustedValue *= displayRange.ConversionMultiplier
                    adjustedValue += displayRange.ConversionAdder
                    isInRange = True
                    Exit For 'we've found a match to a displayRange; no need to look further
                End If
            Next
        Else
            isInRange = True
        End If
        If (isInRange) Then
            formatedValue = FormatUtils.Format(adjustedValue, formatStr, "0", 1)
        Else
            formatedValue = _outOfRangeValue
        End If
        Return formatedValue
    End Function

    ''' <summary>
    ''' Positions the labels and sizes the control.
    ''' </summary>
    ''' <remarks>
    '''  Locates Description next to Value so that they do not overlap.
    '''  Sizes the control so it just fits both labels.
    ''' </remarks>
    Private Sub ResizeControl()
        'Adjust the position of the description
        Me.uiDescription.Left = uiValue.Width + VALUE_DESCRIPTION_SPACING
        'Right-size the user control to just fit the two subcontrols
        Me.Size = New Size(uiValue.Size.Width + VALUE_DESCRIPTION_SPACING + uiDescription.Size.Width, Math.Max(uiValue.Height, uiDescription.Size.Height))
        Me.Invalidate()
    End Sub


    ''' <summary>
    ''' A band of raw values with its own unit and linear conversion; each bound is inclusive or
    ''' exclusive by its own flag.
    ''' </summary>
    Public Structure DisplayRange
        Public Sub New(ByVal min As Double, ByVal max As Double, ByVal isMinInclusive As Boolean, ByVal isMaxInclusive As Boolean, ByVal conversionMultiplier As Double, ByVal conversionAdder As Double, ByVal unit As String)
            Me.Min = min
            Me.Max = max
            Me.IsMinInclusive = isMinInclusive
            Me.IsMaxInclusive = isMaxInclusive
            Me.ConversionMultiplier = conversionMultiplier
            Me.ConversionAdder = conversionAdder
            Me.Unit = unit
        End Sub
        Public Min As Double
        Public Max As Double
        Public IsMinInclusive As Boolean
        Public IsMaxInclusive As Boolean
        Public ConversionMultiplier As Double
        Public ConversionAdder As Double
        Public Unit As String
    End Structure

    ''' <summary>
    ''' Sets the Description
    ''' </summary>
    ''' <param name="Value">The new value for the Decription</param>
    ''' <remarks>
    '''  To conform to standard calling conventions
    ''' </remarks>
    Private Delegate Sub SetDescriptionDelegate(Value As String)
    Private Sub SetDescription(Value As String)
        ' Compared against the stored text before any thread switch; while UseDescription is False
        ' any non-empty value passes this check and is then stored as empty.
        If Value = _description Then Exit Sub
        If InvokeRequired Then
            Invoke(New SetDescriptionDelegate(AddressOf SetDescription), Value)
        Else
            If _useDescription Then
                _description = Value
            Else
                _description = String.Empty
            End If
            Me.uiDescription.Text = _description
            ResizeControl()
        End If
    End Sub

    Private Delegate Sub SetValueDelegate(value As String)
    ''' <summary>
    ''' Sets the Value
    ''' </summary>
    ''' <param name="value">The new value to display</param>
    ''' <remarks>
    '''  To conform to standard calling conventions
    ''' </remarks>
    Private Sub SetValue(value As String)
        If InvokeRequired Then
            Invoke(New SetValueDelegate(AddressOf SetValue), value)
        Else
            ' Writes the text as given, with no formatting or units, and records it in _oldValue,
            ' so a later UpdateValue with the same data is skipped and this text stays.
            If Not uiValue.Text = value Then uiValue.Text = value
            If _oldValue <> value Then _oldValue = value
        End If
    End Sub

#End Region

#Region "IObjDefs Implementation and Properties"
    <Category("Basler Properties"), DefaultValue(""), _
    Description("Maps to Key field of ObjDefsCompatibility table")> _
    Public Property ObjDefsKey() As String Implements IObjDefs.ObjDefsKey
        Get
            Return _objDefsKey
        End Get
        Set(ByVal value As String)
            _objDefsKey = value
        End Set
    End Property
    Private _objDefsKey As String = String.Empty

    <Category("Basler Properties"), DefaultValue(""), _
    Description("Maps to Subkey field of ObjDefsCompatibility table")> _
    Public Property ObjDefsSubKey() As String Implements IObjDefs.ObjDefsSubKey
        Get
            Return _objDefsSubKey
        End Get
        Set(ByVal value As String)
            _objDefsSubKey = value
        End Set
    End Property
    Private _objDefsSubKey As String = String.Empty
#End Region
End Class
