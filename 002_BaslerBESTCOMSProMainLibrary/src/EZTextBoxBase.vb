Imports Basler.BESTCOMSPro.Utilities

Public Class EZTextBoxBase

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase")

    Protected Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Sets the text of the caption, to Show or Hide the caption set the ShowCaption property
    ''' </summary>
    <ComponentModel.Description("Sets the text of the caption, to Show or Hide the caption set the ShowCaption property")> _
 <ComponentModel.Category("EZProperties")> _
 <ComponentModel.Browsable(True)> _
 <ComponentModel.Localizable(True)> _
 Public Overridable Property Caption As String
        Get
            If uiBaseCaption IsNot Nothing Then
                Return uiBaseCaption.Text
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            If uiBaseCaption IsNot Nothing Then
                uiBaseCaption.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the text contained in the textbox, dont use .Text in the settings controls
    ''' </summary>
    <ComponentModel.Browsable(False)> _
     Public ReadOnly Property Value() As String
        Get
            If uiBaseText IsNot Nothing Then
                Return uiBaseText.Text
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Private _txtboxdatatype As TextBoxDataTypeEnum = TextBoxDataTypeEnum.FromDatabase
    ''' <summary>
    ''' Datatype for the textbox, if not specified then the datatype is used from IED Data Information database
    ''' </summary>
    <ComponentModel.Description("(Optional) sets the datatype for the text box")> _
    <ComponentModel.Category("EZProperties")> _
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Localizable(False)> _
    <ComponentModel.DefaultValue(TextBoxDataTypeEnum.FromDatabase)> _
    Public Property TextBoxDataType As TextBoxDataTypeEnum
        Get
            Return _txtboxdatatype
        End Get
        Set(value As TextBoxDataTypeEnum)
            _txtboxdatatype = value
        End Set
    End Property


    Private _txtboxformat As String = String.Empty
    ''' <summary>
    ''' Format for the datatype, follows .net string.format for specifying the format, ex: X or F2
    ''' </summary>
    <ComponentModel.Description("(Optional) sets the format for the display of data in the textbox (format is .net string.Format)")> _
    <ComponentModel.Category("EZProperties")> _
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Localizable(False)> _
    <ComponentModel.DefaultValue("")> _
    Public Property TextBoxFormat As String
        Get
            Return _txtboxformat
        End Get
        Set(value As String)
            _txtboxformat = value
        End Set
    End Property

    Private _tooltip As String
    <ComponentModel.Description("Tool Tip")> _
    <ComponentModel.Category("EZProperties")> _
    <ComponentModel.Localizable(True)> _
    <ComponentModel.DefaultValue("")> _
    Public Property ToolTip() As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            uiToolTipController.SetToolTip(Me, _tooltip)
        End Set
    End Property



    ''' <summary>
    ''' Enumeration to define the datatypes for the textbox
    ''' </summary>
    Public Enum TextBoxDataTypeEnum
        FromDatabase = -1
        NumberInteger = 0
        NumberDecimal = 1
        ''' <summary>
        ''' These numbers are written into the data type string built in DXEventInitComplete, so
        ''' renumbering changes what is passed to DXPropertyDataTypeFmt.
        ''' </summary>
        TextString = 3
        ' Names the designers of the device screens use for the same three types.
        [Integer] = NumberInteger
        Int = NumberInteger
        IntegerType = NumberInteger
        UnsignedNumeric = NumberInteger
        [Decimal] = NumberDecimal
        [Double] = NumberDecimal
        DoubleType = NumberDecimal
        DoublePrecision = NumberDecimal
        FloatType = NumberDecimal
        FltPtSinglePrecision = NumberDecimal
        FP = NumberDecimal
        Real = NumberDecimal
        Numeric_Real = NumberDecimal
        eNumeric = NumberDecimal
        USEZEROTHROUGHNINES = NumberDecimal
        String_1 = TextString
    End Enum

#End Region

#Region "DX Control Interface"

    ''' <summary>
    ''' 	Loads the value to the UI control
    ''' </summary>
    ''' <param name="val"></param>
    ''' <remarks></remarks>
    Overrides Sub DXSetValue(ByVal val As String, Optional context As String = "")
        ' An unsaved user edit wins over data loaded from the layer, so the box is left untouched
        ' while IsDirty is set.
        If Not IsDirty Then
            'ShowWarningIfBlank code added per Jira AC2-673
            If (ShowWarningIfBlank = True) AndAlso (String.IsNullOrEmpty(val) = True) Then
                ShowWarning(Me.uiBaseText, WarningIfBlankMsg)
            Else
                ShowWarning(Me.uiBaseText, String.Empty)
            End If

            ' CausesValidation is off while the text is loaded. It is turned back on in Finally so
            ' it is restored even when the assignment throws.
            Try
                Me.uiBaseText.CausesValidation = False
                Me.uiBaseText.Text = val
            Catch ex As Exception
                ex.Data.Add("EZTextBoxBaseName", Me.Name)
                ex.Data.Add("EZTextBoxBaseValue", val)
                EventUtils.AddExceptionToEventLog(ex, True)
            Finally
                Me.uiBaseText.CausesValidation = True
            End Try

        Else
            'do not change the control's value, the user has entered a value in the box

        End If
    End Sub

    Overrides Sub DXShowWarningIfBlank(show As Boolean)
        MyBase.DXShowWarningIfBlank(show)
        If show Then
            ShowWarning(Me.uiBaseText, MLString.ml_string(336, "missing value"))
        Else
            ShowWarning(Me.uiBaseText, String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' 	Called when all settings have been set from dx datasets
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub DXEventInitComplete()
        Try
            MyBase.DXEventInitComplete()

            'From DX aProp
            If Me.uiBaseCaption IsNot Nothing AndAlso Prop_TextDecoration IsNot Nothing Then
                Me.uiBaseCaption.Text = Prop_TextDecoration.Caption
            End If

            'From DX aProp
            If Me.uiBaseUnits IsNot Nothing AndAlso Prop_TextDecoration IsNot Nothing Then
                Me.uiBaseUnits.Text = Prop_TextDecoration.Units
            End If

            'From DX aProp
            If Prop_DefaultValue IsNot Nothing Then
                ' A default value from the layer replaces any text loaded before init completed.
                uiBaseText.Text = Prop_DefaultValue
            End If

            ' An explicit data type only applies when the layer supplied no Prop_DataTypeFmt. The
            ' built string is "type|format", for example NumberDecimal with "F2" gives "1|F2", and
            ' NumberInteger with no format gives "0".
            If _txtboxdatatype <> TextBoxDataTypeEnum.FromDatabase Then
                If Prop_DataTypeFmt Is Nothing Then
                    Dim val As String = CInt(_txtboxdatatype).ToString
                    If Not String.IsNullOrEmpty(_txtboxformat) Then
                        val = String.Format("{0}|{1}", val, _txtboxformat)
                    End If
                    Prop_DataTypeFmt = New DXPropertyDataTypeFmt(val)
                End If
            End If

        Catch ex As Exception
            EventUtils.AddException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 	Method called after DX receives new settings from file or device
    ''' </summary>
    ''' <remarks>
    ''' 	If control has validation errors or warnings then they should clear them here
    ''' </remarks>
    Public Overrides Sub DXClearErrorsAndWarnings()
        Me.ClearError(Me.uiBaseText)
        Me.ClearWarning(Me.uiBaseText)
    End Sub

    ''' <summary>
    ''' 	Set the read only property for all controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub DXReadOnly(ro As Boolean)
        Me.uiBaseText.ReadOnly = ro
    End Sub

#End Region

#Region "BaseEditBase Functions"
    Private _Text As String = String.Empty
    Private IsDirty As Boolean = False

    ''' <summary>
    ''' Save data if there were changes made to the control.  Returns true if data was saved
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function SaveData() As Boolean

        If CanSave() = False Then
            Return False
        End If

        ' Nothing is validated or sent when the text has not been edited, and the result is False.
        If Not IsDirty Then Return False

        If Not ValidateData() Then
            Return False
        End If

        'control validated OK

        'clear error provider in case an error was set but user resolved the problem without changing the control
        ClearError(Me.uiBaseText)

        'Save value to dataset
        Fnvalchanged.Invoke(Me.uiBaseText.Text, Me) 'Raise event to set dx layer get NV data value() event.

        'Good data, save change and raise event
        _Text = Me.uiBaseText.Text
        ' Clearing the flag lets later DXSetValue calls overwrite the box again.
        IsDirty = False

        Me.EvtDataSaved()

        Return True

    End Function

    Friend Function ValidateData() As Boolean

        Dim errMsg As String = String.Empty
        ' hasError starts True and stays True only while every check passes. Each failing check
        ' sets it False, and it is returned as is, so True means the input is accepted.
        Dim hasError As Boolean = True

        ' Custom validation runs first. If it fails, the blank warning, format and range checks
        ' are all skipped and its message is what gets logged.
        If Not ValidateDataCustom(Me, errMsg) Then
            ShowError(Me.uiBaseText, errMsg)
            hasError = False 'Stop Processing, need to resolve issue
        End If

        'Check Warning flag
        If hasError = True Then
            ' Here text that is only whitespace counts as blank, and And evaluates both sides.
            If Me.ShowWarningIfBlank = True And String.IsNullOrEmpty(Me.uiBaseText.Text.Trim) = True Then
                ShowWarning(Me.uiBaseText, WarningIfBlankMsg)
            Else
                ShowWarning(Me.uiBaseText, String.Empty)
            End If
        End If

        'Check input format
        If hasError = True Then
            If Me.IsFormatValid(Me.uiBaseText.Text) = False Then 'Invalid Input Format
                errMsg = ErrorIfInvalidFormat
                ShowError(Me.uiBaseText, ErrorIfInvalidFormat)
                hasError = False 'Stop Processing, need to resolve issue
            End If
        End If

        ' With no Prop_NumericRange this returns True straight away, so the ClearError at the end
        ' is not reached on that path.
        If hasError Then
            'do validation checks
            If Prop_NumericRange IsNot Nothing Then
                If Not Prop_NumericRange.Validate(Me.uiBaseText.Text, errMsg) Then
                    ShowError(Me.uiBaseText, errMsg)
                    hasError = False 'Stop Processing, need to resolve issue

                End If
            Else
                'no validation enabled
                Return True
            End If
        End If

        If Not hasError Then
            EventUtils.AddWarning(String.Format("{0}::ValidateData - {1}", Me.Name, errMsg))
        Else
            Me.ClearError(Me.uiBaseText)
        End If

        Return hasError

    End Function

#End Region

#Region "Base Text Events"

    ''' <summary>
    ''' 	Handle special key processing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiBaseText.KeyDown
        ' Enter moves focus forward with wrap-around. Leaving the box raises Validating and then
        ' Validated, which is what saves the value.
        If e.KeyCode = Keys.Enter Then
            Me.FindForm.SelectNextControl(Me, True, True, True, True)
        Else
            MyBase.ProcessKeyDown(sender, e)
        End If
    End Sub

    Private Sub uiText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles uiBaseText.KeyPress
        MyBase.ProcessKeyPress(e)
    End Sub

    Private Sub uiText_TextChanged(sender As Object, e As EventArgs) Handles uiBaseText.TextChanged
        MyBase.ProcessTextChanged(Me.uiBaseText.Text)

        ' Before init completes, every change is treated as a load. The baseline in _Text follows
        ' the text and IsDirty is not touched.
        If Not InitControlDataUpdateComplete Then
            'assume that updating because of data from dx on the initial load
            _Text = Me.uiBaseText.Text
            Return
        End If

        'data updated by user
        If Me.uiBaseText.Focused Then
            IsDirty = True
        End If

    End Sub

    Private Sub uiText_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uiBaseText.Validating
        ' Cancelling keeps focus in the box until the input passes validation.
        If Not ValidateData() Then
            e.Cancel = True
        End If
    End Sub

    Private Sub uiText_Validated(sender As Object, e As EventArgs) Handles uiBaseText.Validated
        ' Validated runs only after Validating was not cancelled. SaveData still returns False
        ' when CanSave fails or nothing changed.
        SaveData()
    End Sub

#End Region

End Class
