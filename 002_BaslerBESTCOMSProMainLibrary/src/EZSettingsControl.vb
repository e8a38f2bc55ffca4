' Base Windows Forms user control that holds the shared state and display logic for EZ Settings
' controls, so subclasses add only their own editing behaviour. DXInitControl must run before
' anything that reads App, CfgType or dxBlock. DXApplyProperty fills the format, range, default,
' decoration, ignore-binding and bit properties. DXEventInitComplete and DXEventUpdateComplete set
' the flags that DXInitialized and CanSave read. Subclasses pass key presses and text changes
' through ProcessKeyPress and ProcessTextChanged, check text with IsFormatValid, report problems
' through ShowError, ShowWarning and the OnPaint error border, and call EvtDataSaved after a save.
' The last displayed value for each context is kept in a dictionary keyed by the upper-cased
' context.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Class used as a base class for all BESTCOMSPlus EZ Settings controls. The purpose is to encapsulate most of the display 
''' logic for the EZ Settings controls so that each concrete class can focus on functionality specific to their control.
''' </summary>
''' <remarks></remarks>
Public Class EZSettingsControl
    Implements IEZSettingsControl

#Region "Members"
    ''' <summary>
    ''' Set only by DXInitControl and Nothing until then; DXShowControlInfo checks for Nothing
    ''' before using it.
    ''' </summary>
    Private _app As IApplication

    ''' <summary>
    ''' Hidden info panel parked off-screen at (-500, 0) until ShowProperties moves it; declared
    ''' WithEvents so ShowInfo can handle its ShowInfo event.
    ''' </summary>
    Private WithEvents _ctrlinfo As ControlInfo
    Protected _readonly As Boolean
    ''' <summary>
    ''' Last value passed to DXEnable; IsEnabled ORs it with the control's own Enabled property.
    ''' </summary>
    Protected _enabled As Boolean
    ''' <summary>
    ''' Optional hook run by ValidateDataCustom; Nothing means no extra check.
    ''' </summary>
    Private _customValidator As EZSettingCustomValidator
    ''' <summary>
    ''' Defaults to True, so OnPaint draws no error border until DisableErrorBorderDraw is set to
    ''' False.
    ''' </summary>
    Private _disableErrorBorderDraw As Boolean = True
    ''' <summary>
    ''' Defaults to True; CanSave returns False whenever it is False.
    ''' </summary>
    Private _canSave As Boolean = True

    ''' <summary>
    ''' Configuration handed to DXInitControl, exposed to subclasses as CfgType.
    ''' </summary>
    Private _config As ConfigType

    ''' <summary>
    ''' Filled by DXApplyProperty, and each stays Nothing until its property is applied; the format
    ''' helpers below treat a Nothing format or range as no restriction.
    ''' </summary>
    Private _Prop_NumericRange As DXPropertyNumericRange = Nothing
    Private _Prop_DataTypeFmt As DXPropertyDataTypeFmt = Nothing
    Private _Prop_DefaultValue As String = Nothing
    Private _Prop_TextDecoration As DXPropertyTextDecorations = Nothing
    Private _Prop_IgnoreBinding As DXPropertyIgnoreBinding = Nothing
    Private _Prop_Bits As DXPropertyBits = Nothing

    ''' <summary>
    ''' Set by DXShowWarningIfBlank and read by subclasses through ShowWarningIfBlank.
    ''' </summary>
    Private _ShowWarningIfBlank As Boolean = False

    ''' <summary>
    ''' Either the DXBlock passed to DXInitControl or one built there from the same application and
    ''' configuration.
    ''' </summary>
    Private _dxBlock As DXBlock
    Private _ShowErrBorder As Boolean = False
    ''' <summary>
    ''' Set by DXEventInitComplete and reported by DXInitialized.
    ''' </summary>
    Private _InitControlComplete As Boolean = False
    ''' <summary>
    ''' Set by DXEventUpdateComplete; CanSave returns False until it is True.
    ''' </summary>
    Private _InitControlDataUpdateComplete As Boolean = False

    ''' <summary>
    ''' Change callback given to DXInitControl, exposed to subclasses as Fnvalchanged.
    ''' </summary>
    Private _Fnvalchanged As EZDataExchangeSettings.DXControlDataChanged

    Public Event DataSaved() Implements IEZSettingsControl.DataSaved

    ''' <summary>
    ''' Maps an upper-cased context key to the value last shown for that context; see
    ''' SetCurrentValue.
    ''' </summary>
    Private _CurrentValue As New Dictionary(Of String, String)
    Private disposedValue As Boolean = False

#End Region

    ''' <summary>
    ''' Message texts for subclasses to pass to ShowWarning and ShowError, built once per instance
    ''' through ml_string.
    ''' </summary>
    Protected ReadOnly WarningIfBlankMsg As String = ml_string(332, "Warning: value is blank")
    Protected ReadOnly ErrorIfInvalidFormat As String = ml_string(350, "Error: invalid numeric format")

#Region "Methods"

#Region "Constructor"
    ''' <summary>
    ''' The ControlInfo panel is created hidden and off-screen so it does not cover the control's
    ''' content; any failure while adding it is swallowed, so construction still completes.
    ''' </summary>
    Protected Sub New()
        InitializeComponent()
        Try
            _ctrlinfo = New ControlInfo
            _ctrlinfo.Location = New Point(-500, 0)
            _ctrlinfo.Visible = False
            MyBase.Controls.Add(_ctrlinfo)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Moves the info panel to the top-left corner and fills its caption with the binding property
    ''' IDs read from the application database for this control and its containing form. It then
    ''' shows or hides the panel above the other child controls. App must already be set by
    ''' DXInitControl; if it is not, or the control sits on no form, the exception is caught and
    ''' passed to EventUtils.AddException.
    ''' </summary>
    Public Sub ShowProperties(ByVal show As Boolean) Implements IEZSettingsControl.ShowProperties
        Try
            _ctrlinfo.Location = New Point(0, 0)
            _ctrlinfo.Caption = DB_TableUtils.GetControlBindPropIDs(Me.App.GetDatabase, Me, GetControlForm(Me).Name)
            _ctrlinfo.Visible = show
            _ctrlinfo.BringToFront()
        Catch ex As Exception
            EventUtils.AddException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the control-info dialog when the info panel raises ShowInfo.
    ''' </summary>
    Private Sub ShowInfo(ByVal sender As Object) Handles _ctrlinfo.ShowInfo
        DXShowControlInfo()
    End Sub

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property CustomValidator() As EZSettingCustomValidator Implements IEZSettingsControl.CustomValidator
        Get
            Return _customValidator
        End Get
        Set(ByVal value As EZSettingCustomValidator)
            _customValidator = value
        End Set
    End Property

    Public ReadOnly Property IsReadOnly As Boolean
        Get
            Return _readonly
        End Get
    End Property

    ''' <summary>
    ''' True when either the value last given to DXEnable or the control's Enabled property is True.
    ''' </summary>
    Public ReadOnly Property IsEnabled As Boolean
        Get
            Return _enabled Or Me.Enabled
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DisableErrorBorderDraw() As Boolean
        Get
            Return _disableErrorBorderDraw
        End Get
        Set(ByVal value As Boolean)
            _disableErrorBorderDraw = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property DXCanSave() As Boolean Implements IEZSettingsControl.DXCanSave
        Get
            Return _canSave
        End Get
        Set(ByVal value As Boolean)
            _canSave = value
        End Set
    End Property

    <Browsable(False)> _
   <Localizable(False)> _
   <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property App() As IApplication
        Get
            Return _app
        End Get
    End Property

    <Browsable(False)> _
  <Localizable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property CfgType() As ConfigType
        Get
            Return _config
        End Get
    End Property

    <Browsable(False)> _
  <Localizable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Prop_DataTypeFmt() As DXPropertyDataTypeFmt
        Get
            Return _Prop_DataTypeFmt
        End Get
        Set(ByVal value As DXPropertyDataTypeFmt)
            _Prop_DataTypeFmt = value
        End Set
    End Property

    <Browsable(False)> _
 <Localizable(False)> _
 <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Prop_NumericRange() As DXPropertyNumericRange
        Get
            Return _Prop_NumericRange
        End Get
        Set(ByVal value As DXPropertyNumericRange)
            _Prop_NumericRange = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Prop_DefaultValue As String
        Get
            Return _Prop_DefaultValue
        End Get
        Set(value As String)
            _Prop_DefaultValue = value
        End Set
    End Property

    <Browsable(False)> _
  <Localizable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Prop_TextDecoration As DXPropertyTextDecorations
        Get
            Return _Prop_TextDecoration
        End Get
        Set(ByVal value As DXPropertyTextDecorations)
            _Prop_TextDecoration = value
        End Set
    End Property


    <Browsable(False)> _
  <Localizable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Prop_IgnoreBinding As DXPropertyIgnoreBinding
        Get
            Return _Prop_IgnoreBinding
        End Get
        Set(ByVal value As DXPropertyIgnoreBinding)
            _Prop_IgnoreBinding = value
        End Set
    End Property

    <Browsable(False)> _
  <Localizable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Prop_Bits As DXPropertyBits
        Get
            Return _Prop_Bits
        End Get
        Set(ByVal value As DXPropertyBits)
            _Prop_Bits = value
        End Set
    End Property

    <Browsable(False)> _
  <Localizable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property Fnvalchanged As EZDataExchangeSettings.DXControlDataChanged
        Get
            Return _Fnvalchanged
        End Get
    End Property

    <Browsable(False)> _
 <Localizable(False)> _
 <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property InitControlComplete As Boolean
        Get
            Return _InitControlComplete
        End Get
        Set(ByVal value As Boolean)
            _InitControlComplete = value
        End Set
    End Property

    <Browsable(False)> _
 <Localizable(False)> _
 <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property InitControlDataUpdateComplete As Boolean

        Get
            Return _InitControlDataUpdateComplete
        End Get
        Set(ByVal value As Boolean)
            _InitControlDataUpdateComplete = value
        End Set
    End Property


    <Browsable(False)> _
<Localizable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Property ShowErrBorder As Boolean
        Get
            Return _ShowErrBorder
        End Get
        Set(ByVal value As Boolean)
            _ShowErrBorder = value
        End Set
    End Property

    <Browsable(False)> _
<Localizable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Property ShowWarningIfBlank As Boolean
        Get
            Return _ShowWarningIfBlank
        End Get
        Set(ByVal value As Boolean)
            _ShowWarningIfBlank = value
        End Set
    End Property


    <Browsable(False)> _
   <Localizable(False)> _
   <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property dxBlock As DXBlock
        Get
            Return _dxBlock
        End Get
    End Property
#End Region
#Region "Show Errors and Warnings"
    ''' <summary>
    ''' Reports only whether DXEventInitComplete has run, not whether DXInitControl has.
    ''' </summary>
    Public Function DXInitialized() As Boolean Implements IEZSettingsControl.DXInitialized
        Return InitControlComplete
    End Function

    ''' <summary>
    ''' Only stores the flag; the border appears at the next paint, and only when
    ''' DisableErrorBorderDraw is False.
    ''' </summary>
    Public Sub DXShowErrBorder(show As Boolean) Implements IEZSettingsControl.DXShowErrBorder
        _ShowErrBorder = show
    End Sub


    ''' <summary>
    ''' Stores the application, configuration and change callback for later use. When no DXBlock is
    ''' passed, a new one is built from the same application and configuration, so dxBlock is set
    ''' after this call in either case.
    ''' </summary>
    Public Overridable Sub DXInitControl(app As IApplication, cfg As ConfigType, dxChanged As EZDataExchangeSettings.DXControlDataChanged, dxLogBlock As DXBlock) Implements IEZSettingsControl.DXInitControl
        _Fnvalchanged = dxChanged
        _app = app
        _config = cfg
        If dxLogBlock Is Nothing Then
            _dxBlock = New DXBlock(app, cfg)
        Else
            _dxBlock = dxLogBlock
        End If

    End Sub

    Public Overridable Sub DXShowWarningIfBlank(ByVal show As Boolean) Implements IEZSettingsControl.DXShowWarningIfBlank
        _ShowWarningIfBlank = show
    End Sub

    ''' <summary>
    ''' Uses the warningP provider with the icon to the right of ctrl and 2 pixels of padding.
    ''' Unlike ShowError it does not clear the previous text first, and it refreshes the control so
    ''' the icon shows at once.
    ''' </summary>
    Public Overridable Sub ShowWarning(ByVal ctrl As Control, ByVal msg As String)
        With warningP
            .SetIconAlignment(ctrl, ErrorIconAlignment.MiddleRight)
            .SetIconPadding(ctrl, 2)
            .SetError(ctrl, msg)
        End With
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Empty here; subclasses that show errors or warnings override it to clear them.
    ''' </summary>
    Public Overridable Sub DXClearErrorsAndWarnings() Implements IEZSettingsControl.DXClearErrorsAndWarnings
    End Sub

    Public Overridable Sub DXEventInitComplete() Implements IEZSettingsControl.DXEventInitComplete
        InitControlComplete = True
    End Sub

    ''' <summary>
    ''' Respond to a window's BeginUpdate. Allows a user control to perform tasks that would help reduce flicker while the form is being initialized or updated.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub DXEventUpdateBegin() Implements IEZSettingsControl.DXEventUpdateBegin
    End Sub

    ''' <summary>
    ''' Respond to a window's EndUpdate. Disallows a EZSettings control to be edited before the current parameters have been initialized.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub DXEventUpdateComplete() Implements IEZSettingsControl.DXEventUpdateComplete
        ' CanSave depends on this flag, so until this runs CanSave always returns False.
        InitControlDataUpdateComplete = True
    End Sub

    Public Overridable Sub DXSetBinding(blkIO As ccTool.App.IBlockIO) Implements IEZSettingsControl.DXSetBinding
    End Sub

    ''' <summary>
    ''' Records the value as the current value for the given context; subclasses override it to also
    ''' display the value.
    ''' </summary>
    Public Overridable Sub DXSetValue(val As String, Optional context As String = "") Implements IEZSettingsControl.DXSetValue
        SetCurrentValue(val, context)
    End Sub

    ''' <summary>
    ''' Casts the integer ID to StandardProperty and stores val in the matching field; IDs outside
    ''' the six cases are ignored. val is converted implicitly, so it must already be of the
    ''' property's type (a String for DefaultValue), or the assignment throws InvalidCastException.
    ''' </summary>
    Public Overridable Sub DXApplyProperty(propid As Integer, val As Object) Implements IEZSettingsControl.DXApplyProperty
        Dim sprop As StandardProperty = propid
        Select Case sprop
            Case StandardProperty.DefaultValue
                _Prop_DefaultValue = val
            Case StandardProperty.DataTypeFmt
                _Prop_DataTypeFmt = val
            Case StandardProperty.NumericRange
                _Prop_NumericRange = val
            Case StandardProperty.TextDecoration
                _Prop_TextDecoration = val
            Case StandardProperty.IgnoreBinding
                _Prop_IgnoreBinding = val
            Case StandardProperty.Bits
                _Prop_Bits = val
        End Select
    End Sub
    ''' <summary>
    ''' Clears any earlier error on ctrl first, so an empty or Nothing msg just removes the icon.
    ''' Otherwise it puts the icon to the right with 2 pixels of padding and a 500 ms blink under
    ''' the BlinkIfDifferentError style.
    ''' </summary>
    Public Overridable Sub ShowError(ByVal ctrl As Control, ByVal msg As String)
        With errP
            .SetError(ctrl, String.Empty)
            If Not String.IsNullOrEmpty(msg) Then
                .SetIconAlignment(ctrl, ErrorIconAlignment.MiddleRight)
                .SetIconPadding(ctrl, 2)
                .BlinkRate = 500
                .BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
                .SetError(ctrl, msg)
            End If
        End With
    End Sub

    Public Overridable Sub ClearError(ByVal ctrl As Control)
        Me.errP.SetError(ctrl, String.Empty)
    End Sub


    Public Overridable Sub ClearWarning(ByVal ctrl As Control)
        Me.warningP.SetError(ctrl, String.Empty)
    End Sub

    ''' <summary>
    ''' Keeps the flag for IsEnabled and also sets Enabled, which in Windows Forms disables or
    ''' enables all child controls as well.
    ''' </summary>
    Public Overridable Sub DXEnable(enabled As Boolean) Implements IEZSettingsControl.DXEnable
        _enabled = enabled
        Me.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Only stores the flag for IsReadOnly; subclasses decide how to apply it to their editors.
    ''' </summary>
    Public Overridable Sub DXReadOnly(ro As Boolean) Implements IEZSettingsControl.DXReadOnly
        _readonly = ro
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
    End Sub


#End Region

    ''' <summary>
    ''' Default implementation calls CustomValidator if set. IEZSettingsControl that require a more NON standard check 
    ''' should override this method decide which one to use.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="errmsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function ValidateDataCustom(ByVal sender As Object, ByRef errmsg As String) As Boolean
        If Not _customValidator Is Nothing Then
            ' The validator receives this control rather than sender and may write its message
            ' into errmsg; with no validator set, the data counts as valid.
            Return _customValidator.Invoke(Me, errmsg)
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Holds the value or values that are currently on the screen. This is needed in situations where changes 
    ''' in a control triggers a refresh of the data in the app. The value can then be compared to determine 
    ''' if the NEW value should be displayed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property CurrentValue() As Dictionary(Of String, String)
        Get
            Return _CurrentValue
        End Get
    End Property

    Protected Sub SetCurrentValue(ByVal val As String)
        ' Uses the empty string as the context key.
        SetCurrentValue(val, String.Empty)
    End Sub

    ''' <summary>
    ''' Upper-casing makes context keys case-insensitive: after SetCurrentValue("5", "Ab"),
    ''' GetCurrentValue("aB") returns "5". Remove followed by Add replaces any earlier entry. An
    ''' exception, such as one from a Nothing context, is swallowed and leaves the dictionary
    ''' unchanged.
    ''' </summary>
    Protected Sub SetCurrentValue(ByVal val As String, ByVal context As String)
        Try
            CurrentValue.Remove(context.ToUpper)
            CurrentValue.Add(context.ToUpper, val)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With nothing stored it returns "0"; otherwise it looks up the empty-string context, which
    ''' also yields "0" when only other contexts were stored.
    ''' </summary>
    Protected Function GetCurrentValue() As String
        If CurrentValue.Count = 0 Then
            Return 0.ToString
        Else
            Return GetCurrentValue(String.Empty)
        End If
    End Function

    ''' <summary>
    ''' Returns the string "0" for any context that was never set.
    ''' </summary>
    Protected Function GetCurrentValue(ByVal context As String) As String
        If (CurrentValue.ContainsKey(context.ToUpper)) Then
            Return CurrentValue(context.ToUpper)
        End If
        Return 0.ToString
    End Function

#End Region

#Region "Show Control Info"
    ''' <summary>
    ''' Runs only in developer mode and only once DXInitControl has supplied App. Shows a modal
    ''' dialog with this control's database info, and the Using block disposes the dialog when it
    ''' closes.
    ''' </summary>
    Public Sub DXShowControlInfo()
        If Me.App IsNot Nothing AndAlso Me.App.ProgramData.InDeveloperMode Then
            Using f As New ControlInfoView
                f.uiInfo.Text = DB_TableUtils.GetControlInfo(Me.App, Me.App.GetDatabase, Me, GetControlForm(Me).Name)
                f.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Walks up the Parent chain until it finds a Form; returns Nothing when the control is not
    ''' hosted on any form.
    ''' </summary>
    Private Function GetControlForm(ByVal ctrl As Control) As Form
        Dim pForm As Form = TryCast(ctrl.Parent, Form)
        If pForm IsNot Nothing Then
            Return pForm
        Else
            If ctrl.Parent IsNot Nothing Then
                Return GetControlForm(ctrl.Parent)
            Else
                Return Nothing
            End If
        End If
    End Function
#End Region

#Region "Common Key Press Handling"

    ''' <summary>
    ''' Turns Enter into a forward move to the next tab stop, wrapping around. Return Nothing
    ''' converts to False for a Boolean, so the result is always False.
    ''' </summary>
    Protected Overridable Function ProcessKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim pCtrl As Control = CType(sender, Control)
        If (e.KeyCode = Keys.Enter) Then
            pCtrl.SelectNextControl(pCtrl, True, True, True, True)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Common Key Press event handling.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function ProcessKeyPress(ByVal e As KeyPressEventArgs) As Boolean
        ' Filters the typed character through NumericTextBoxHandler for integer and decimal
        ' formats; a minus sign is allowed unless a numeric range says otherwise. Returns True
        ' whenever an initialised format exists, even for other data types, and False when there
        ' is none.
        Dim formatInitialized As Boolean
        If Not Me.Prop_DataTypeFmt Is Nothing AndAlso Prop_DataTypeFmt.Initialized Then
            Dim allowNegative As Boolean = True
            If Me.Prop_NumericRange IsNot Nothing Then
                allowNegative = Prop_NumericRange.AllowNegative
            End If

            Select Case Me.Prop_DataTypeFmt.DataType
                Case DXDataTypeEnum.DB_Integer
                    NumericTextBoxHandler.OnKeyPress_Integer(e, allowNegative)
                Case DXDataTypeEnum.DB_Decimal
                    NumericTextBoxHandler.OnKeyPress_Decimal(e, allowNegative)
            End Select
            formatInitialized = True
        End If
        Return formatInitialized
    End Function

#End Region

#Region "Common Text Changed Handling"
    ''' <summary>
    ''' Applies the same selection as ProcessKeyPress; txt is passed ByRef down to the handler, so
    ''' the caller gets back any text the handler changed.
    ''' </summary>
    Protected Overridable Function ProcessTextChanged(ByRef txt As String) As Boolean
        Dim formatInitialized As Boolean
        If Not Me.Prop_DataTypeFmt Is Nothing AndAlso Me.Prop_DataTypeFmt.Initialized Then
            Dim allowNegative As Boolean = True
            If Me.Prop_NumericRange IsNot Nothing Then
                allowNegative = Prop_NumericRange.AllowNegative
            End If

            Select Case Me.Prop_DataTypeFmt.DataType
                Case DXDataTypeEnum.DB_Integer
                    NumericTextBoxHandler.OnTextChanged_Integer(txt, allowNegative)
                Case DXDataTypeEnum.DB_Decimal
                    NumericTextBoxHandler.OnTextChanged_Decimal(txt, allowNegative)
            End Select
            formatInitialized = True
        End If
        Return formatInitialized
    End Function
#End Region

#Region "Format Edit Box Content"
    ''' <summary>
    ''' Synchronized with textbox filtering.
    ''' </summary>
    ''' <param name="txt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function IsFormatValid(ByVal txt As String) As Boolean
        Dim allowNeg As Boolean = True
        ' No format, or one not yet initialised, means any text is accepted.
        If Prop_DataTypeFmt Is Nothing OrElse Not Prop_DataTypeFmt.Initialized Then Return True

        If Not Me.Prop_NumericRange Is Nothing Then
            allowNeg = Prop_NumericRange.AllowNegative
        End If

        Select Case Prop_DataTypeFmt.DataType
            Case DXDataTypeEnum.DB_Integer
                Dim i As Integer = 0
                ' TryParse uses the current culture and also fails on overflow, so "3000000000" is
                ' rejected for DB_Integer.
                If Not Int32.TryParse(txt, i) Then
                    'since it starts with a numeric, it must be a number format issue
                    Return False
                Else
                    ' A parsed negative such as "-5" is rejected when the numeric range disallows
                    ' negatives.
                    If Not allowNeg AndAlso txt.Contains("-") Then
                        Return False
                    End If
                End If
            Case DXDataTypeEnum.DB_Decimal
                Dim d As Decimal = Nothing
                If Not Decimal.TryParse(txt, d) Then
                    'since it starts with a numeric, it must be a number format issue
                    Return False
                Else
                    If Not allowNeg AndAlso txt.Contains("-") Then
                        Return False
                    End If
                End If
        End Select

        ' Data types other than integer and decimal are not checked.
        Return True

    End Function

#End Region


#Region "Paint"
    ''' <summary>
    ''' Draws a one-pixel OrangeRed border only when DXShowErrBorder has set the flag and
    ''' DisableErrorBorderDraw is False. The 2-pixel padding is set first so that laid-out children
    ''' sit inside the border.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        If (_ShowErrBorder And Not _disableErrorBorderDraw) Then
            ' The border is drawn only when there is no IgnoreBinding property, or when that
            ' property says not to ignore.
            If Prop_IgnoreBinding Is Nothing OrElse Prop_IgnoreBinding.Ignore = False Then
                Me.Padding = New Padding(2)
                ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, Color.OrangeRed, ButtonBorderStyle.Solid)
            End If
        End If
        MyBase.OnPaint(e)
    End Sub
#End Region

#Region "CanSave"
    ''' <summary>
    ''' Base save decision logic, should show that the initial database read is completed and settings overlay is in edit mode, and is read-only
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Function CanSave() As Boolean
        ' All three checks must pass: DXCanSave is True, IgnoreBinding is absent or not ignoring,
        ' and DXEventUpdateComplete has already run. For example, a change made while the form is
        ' still loading fails the last check and returns False.
        If Not Me.DXCanSave Then
            Return False
        End If

        If Not Me.Prop_IgnoreBinding Is Nothing AndAlso Me.Prop_IgnoreBinding.Ignore = True Then
            Return False
        End If

        If Not Me.InitControlDataUpdateComplete Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Raise DataSaved Event"
    ''' <summary>
    ''' Provide a common event to notify the form that this control has saved data. This control should NOT automatically call this event since not all data changes 
    ''' should generate logs. For example, when the form is initializing the settings.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub EvtDataSaved()
        RaiseEvent DataSaved()
    End Sub
#End Region

    ''' <summary>
    ''' Returns the logic width of the specified string in the current control font.
    ''' </summary>
    ''' <param name="txt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function CalculateTextWidth(ByVal txt As String) As Single
        ' Creates a temporary Graphics for this control, measures in the control's current font
        ' and disposes the Graphics afterwards; the width comes back in pixels as a Single.
        Using g As Graphics = Me.CreateGraphics
            Return g.MeasureString(txt, Me.Font).Width
        End Using
    End Function

End Class
