' Base user control for the EZMeter family. Init stores the application, marks the control
' initialized and turns the property list into text decoration, numeric range, data format and
' per-context default values. SetValue formats the incoming text and then stores either that text
' or the context's default value in a dictionary keyed by the upper-cased context. CurrentValue
' reads from that dictionary, but any default value takes precedence. OnPaint draws an error or
' simulated-data border, and a hidden ControlInfo panel plus a developer-mode dialog show binding
' details.
Imports System.ComponentModel
Imports Basler.ConfigSettings
Imports DevExpress.XtraEditors
Imports Basler.BESTCOMSPro.CustomControls

''' <summary>
''' Base class for all Basler EZMeter objects (Label, Textbox, LED, Button etc..).
''' </summary>
Partial Public Class EZMeterControl
    Inherits UserControl
    Implements IEZMeterControl
    Implements IObjDefs

    ''' <summary>
    ''' Key in _defaultValues for a default with no context; SetValue and GetDefaultValue look it up
    ''' whenever the context is empty.
    ''' </summary>
    Private Const DEFAULT_CONTEXT As String = "DefaultContext"

    Private _initialized As Boolean = False
    Private _simulatedData As Boolean

    ''' <summary>
    ''' Parked off-screen at x = -500 and hidden until ShowProperties moves it to the origin; its
    ''' ShowInfo event opens the developer info dialog.
    ''' </summary>
    Private WithEvents _ctrlinfo As ControlInfo
    Protected _readonly As Boolean = True
    Protected _enabled As Boolean = True

    ''' <summary>
    ''' Holds the current control value.
    ''' </summary>
    Private _CurrentValue As New Dictionary(Of String, String)

    Private _app As IApplication

    ''' <summary>
    ''' Filled only by Init. An entry for a context makes SetValue store the default instead of the
    ''' incoming value, and any entry at all makes GetCurrentValue read defaults only.
    ''' </summary>
    Private _defaultValues As New Dictionary(Of String, String)

    Private _objDefsKey As String = String.Empty
    Private _objDefsSubKey As String = String.Empty

    Protected Sub New()
        InitializeComponent()

        Try
            _ctrlinfo = New ControlInfo()
            _ctrlinfo.Location = New System.Drawing.Point(-500, 0)
            _ctrlinfo.Visible = False
            Me.Controls.Add(_ctrlinfo)
            Me.TabStop = False
        Catch ex As Exception
            ' eat it
        End Try
    End Sub

    ''' <summary>
    ''' Initialize the control object.
    ''' </summary>
    Public Overridable Sub Init(ByVal app As IApplication, ByVal properties As List(Of DXMeterProperty)) Implements IEZMeterControl.Init

        _app = app

        ' Set before the list is parsed, so Initialized and DXInitialized report True even when
        ' properties is Nothing.
        _initialized = True

        'validate and set all of our text decoration properties prior to Init
        'We do this because SetValue() methods get called inside this try block
        '  and the SetValue needs the NumericRange and DataTypeFmt
        If properties IsNot Nothing Then
            For Each mprop As DXMeterProperty In properties
                Select Case mprop.PropertyType
                    Case DXPropertyType.TextDecorations
                        If Prop_TextDecoration Is Nothing Then
                            ' The first text decoration entry creates the object; later entries
                            ' only replace its caption.
                            Prop_TextDecoration = New DXPropertyTextDecorations(mprop.Value)
                        Else
                            Prop_TextDecoration.Caption = mprop.Value
                        End If
                    Case DXPropertyType.TextDecorationsUnits
                        If Prop_TextDecoration Is Nothing Then
                            ' A units-only entry prefixes a bar before the units text in the
                            ' string given to the constructor; if a decoration already exists,
                            ' only Units changes.
                            Prop_TextDecoration = New DXPropertyTextDecorations($"|{mprop.Value}")
                        Else
                            Prop_TextDecoration.Units = mprop.Value
                        End If
                    Case DXPropertyType.NumericRange
                        Prop_NumericRange = New DXPropertyNumericRange(mprop.Value)
                    Case DXPropertyType.DataTypeFmt
                        Prop_DataTypeFmt = New DXPropertyDataTypeFmt(mprop.Value)
                    Case DXPropertyType.DefaultValue
                        If Not String.IsNullOrEmpty(mprop.Context) Then
                            ' Dictionary.Add throws on a duplicate context and nothing here
                            ' catches it, so Init stops and later properties stay unparsed.
                            _defaultValues.Add(mprop.Context, mprop.Value)
                        Else
                            _defaultValues.Add(DEFAULT_CONTEXT, mprop.Value)
                        End If

                End Select
            Next
        End If

    End Sub

    Private _HideErrorBorders As Boolean = False

    <Browsable(True),
    Category("Basler Properties")>
    Public Property HideErrorBorders As Boolean
        Get
            Return _HideErrorBorders
        End Get
        Set
            _HideErrorBorders = Value
        End Set
    End Property

    ''' <summary>
    ''' Return True if this control is in ReadOnly mode
    ''' </summary>
    ReadOnly Property IsReadOnly() As Boolean
        Get
            Return _readonly
        End Get
    End Property


    ''' <summary>
    ''' Return True if this control is enabled.
    ''' </summary>
    ReadOnly Property IsEnabled() As Boolean
        Get
            ' This is True only when both flags are set.
            Return Me._enabled AndAlso MyBase.Enabled()
        End Get
    End Property

    Protected ReadOnly Property App() As IApplication
        Get
            Return _app
        End Get
    End Property

    ''' <summary>
    ''' Returns the control settings dictionary
    ''' </summary>
    Protected ReadOnly Property CurrentValues() As Dictionary(Of String, String)
        Get
            Return _CurrentValue
        End Get
    End Property

    Protected ReadOnly Property DefaultValues() As Dictionary(Of String, String)
        Get
            Return _defaultValues
        End Get
    End Property

    Protected ReadOnly Property HasDefaultValue() As Boolean
        Get
            ' True when any context has a default, not only the one being read.
            Return _defaultValues.Count > 0
        End Get
    End Property

    Protected Property Prop_TextDecoration() As DXPropertyTextDecorations
    Protected Property Prop_NumericRange() As DXPropertyNumericRange
    Protected Property Prop_DataTypeFmt() As DXPropertyDataTypeFmt

    Private _ShowErrBorder As Boolean

    Protected Property ShowErrBorder() As Boolean
        Get
            Return _ShowErrBorder
        End Get
        Set(ByVal Value As Boolean)
            _ShowErrBorder = Value
        End Set
    End Property

    Public Sub ShowProperties(ByVal show As Boolean) Implements IEZControl.ShowProperties

        Try
            _ctrlinfo.Location = New System.Drawing.Point(0, 0)
            ' If the control sits on no form, GetControlForm returns Nothing and .Name throws. The
            ' catch then swallows it, leaving the panel moved but still hidden.
            _ctrlinfo.Caption = DB_TableUtils.GetControlBindPropIDs(Me.App.GetDatabase(), Me, Me.GetControlForm(Me).Name)
            _ctrlinfo.Visible = show
            _ctrlinfo.BringToFront()
        Catch ex As Exception
            ' eat it
        End Try

    End Sub

    Public Overridable Sub InitComplete() Implements IEZMeterControl.InitComplete
    End Sub

    Public Function DXInitialized() As Boolean Implements IEZControl.DXInitialized
        Return _initialized
    End Function

    Public Overridable Sub DXEnable(ByVal enabled As Boolean) Implements IEZControl.DXEnable
        _enabled = enabled
        ' Keeps its own flag next to the base Enabled; IsEnabled needs both to be True.
        MyBase.Enabled = enabled
    End Sub

    Public Overridable Sub DXReadOnly(ByVal ro As Boolean) Implements IEZControl.DXReadOnly
        _readonly = ro
    End Sub

    Property SimulatedData() As Boolean Implements IEZMeterControl.SimulatedData
        Get
            Return _simulatedData
        End Get
        Set(ByVal value As Boolean)
            _simulatedData = value
        End Set
    End Property

    ReadOnly Property Initialized() As Boolean Implements IEZMeterControl.Initialized
        Get
            Return _initialized
        End Get
    End Property

    'Damn, I have to make this method overridable because of fools like us on the EZEventLog component
    Public Overridable Sub SetValue(ByVal val As String, Optional ByVal context As String = "") Implements IEZMeterControl.SetValue
        'Set on all EZMeters in OnDeviceConnected event
        If Me.Prop_DataTypeFmt IsNot Nothing Then
            ' Formatting happens before the default check, so the formatted text is discarded
            ' whenever a default applies.
            val = Me.Prop_DataTypeFmt.Format(val)
        End If

        'If we have default values then set them
        If _defaultValues IsNot Nothing Then
            Dim dval As String = String.Empty

            ' A named context only uses its own default. Example: with a default only under
            ' DEFAULT_CONTEXT, SetValue("5", "Vab") stores "5" under "VAB".
            If Not String.IsNullOrEmpty(context) Then
                If _defaultValues.TryGetValue(context, dval) Then
                    SetCurrentValue(dval, context)
                    Exit Sub
                End If
            Else
                ' With an empty context, the DEFAULT_CONTEXT default is stored under the key
                ' "DEFAULTCONTEXT" because SetCurrentValue upper-cases keys.
                If _defaultValues.TryGetValue(EZMeterControl.DEFAULT_CONTEXT, dval) Then
                    SetCurrentValue(dval, EZMeterControl.DEFAULT_CONTEXT)
                    Exit Sub
                End If
            End If

        End If
        ' An empty context stores the value under the empty-string key, which the parameterless
        ' GetCurrentValue reads.
        SetCurrentValue(val, context)
    End Sub

    Public Overridable Function CurrentValue(Optional ByVal context As String = "") As String Implements IEZMeterControl.CurrentValue
        Return GetCurrentValue(context)
    End Function

    Public Sub DXShowControlInfo()
        Try
            ' The dialog opens only in developer mode; any failure, including a missing form, is
            ' swallowed.
            If _app.ProgramData.InDeveloperMode = True Then
                Using ctrlinfo As New ControlInfoView()
                    ctrlinfo.uiInfo.Text = DB_TableUtils.GetControlInfo(_app, _app.GetDatabase(), Me, Me.GetControlForm(Me).Name)
                    ctrlinfo.ShowDialog()
                End Using
            End If
        Catch ex As Exception
            ' eat it
        End Try
    End Sub

    Public Sub DXShowErrBorder(ByVal show As Boolean) Implements IEZControl.DXShowErrBorder
        ShowErrBorder = show
    End Sub

    Protected Sub SetCurrentValue(ByVal val As String)
        SetCurrentValue(val, String.Empty)
    End Sub

    Protected Sub SetCurrentValue(ByVal val As String, ByVal context As String)
        Try
            ' Remove then Add replaces any existing entry. Upper-casing makes "Vab" and "VAB"
            ' share one slot. A Nothing context throws here, is swallowed, and nothing is stored.
            _CurrentValue.Remove(context.ToUpper())
            _CurrentValue.Add(context.ToUpper(), val)
        Catch ex As Exception
            'eat it
        End Try
    End Sub

    Protected Function GetCurrentValue() As String
        ' Defaults win over stored values even if SetValue has run.
        If HasDefaultValue Then
            Return GetDefaultValue(String.Empty)
        End If

        ' Returns "0" only when nothing at all is stored. If values exist under other contexts but
        ' not under "", the overload below also yields "0".
        If _CurrentValue.Count = 0 Then
            Return "0"
        Else
            Return GetCurrentValue(String.Empty)
        End If
    End Function

    Protected Function GetCurrentValue(ByVal context As String) As String
        If HasDefaultValue Then
            Return GetDefaultValue(context)
        End If

        ' Looks up the upper-cased context, matching how SetCurrentValue stores keys.
        If _CurrentValue.ContainsKey(context.ToUpper()) Then
            Return _CurrentValue(context.ToUpper())
        Else
            Return "0"
        End If
    End Function

    ''' <summary>
    ''' Unlike current values, default lookups use the context exactly as given, so case must match
    ''' the context from the property list.
    ''' </summary>
    Protected Function GetDefaultValue(ByVal context As String) As String
        Dim dval As String = String.Empty

        If _defaultValues IsNot Nothing Then
            If Not String.IsNullOrEmpty(context) Then
                ' When the key is missing, TryGetValue resets dval to Nothing, so the result is
                ' Nothing rather than an empty string.
                If _defaultValues.TryGetValue(context, dval) Then

                End If
            Else
                _defaultValues.TryGetValue(EZMeterControl.DEFAULT_CONTEXT, dval)
            End If
        End If

        Return dval
    End Function

    ''' <summary>
    ''' Returns the first property whose type equals ptype and leaves mprop untouched when none
    ''' matches. EZMeterBaseLED passes its CustomPropKey values here.
    ''' </summary>
    Protected Function PropertyExists(ByVal proplst As List(Of DXMeterProperty), ByVal ptype As Integer, ByRef mprop As DXMeterProperty) As Boolean
        If proplst Is Nothing Then Return False
        For Each oprop As DXMeterProperty In proplst
            If oprop.PropertyType = ptype Then
                mprop = oprop
                Return True
            End If
        Next
        Return False
    End Function

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' The error border takes precedence. HideErrorBorders suppresses only that red border, so
        ' the dashed blue simulated-data border can still appear.
        If ShowErrBorder AndAlso Not Me.HideErrorBorders Then
            ' Two pixels of padding keep child controls inside the drawn border.
            Me.Padding = New Padding(2)
            ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle,
                                             Color.OrangeRed, ButtonBorderStyle.Solid)
        ElseIf _simulatedData Then
            Me.Padding = New Padding(2)
            ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle,
                                             Color.DodgerBlue, ButtonBorderStyle.Dashed)
        End If
    End Sub


    ''' <summary>
    ''' Climbs the Parent chain recursively to the first Form and returns Nothing for a control not
    ''' placed on any form.
    ''' </summary>
    Private Function GetControlForm(ByVal ctrl As Control) As Form
        Dim f As Form = TryCast(ctrl.Parent, Form)
        If f IsNot Nothing Then
            Return f
        ElseIf ctrl.Parent IsNot Nothing Then
            Return GetControlForm(ctrl.Parent)
        Else
            Return Nothing
        End If

    End Function

    Private Sub ShowInfo(sender As Object) Handles _ctrlinfo.ShowInfo
        DXShowControlInfo()
    End Sub

    ''' <summary>
    ''' Releases the info panel and empties the stored values; defaults are left as they are.
    ''' </summary>
    Private Sub LocalDispose()

        If _ctrlinfo IsNot Nothing Then
            _ctrlinfo.Dispose()
        End If

        If _CurrentValue IsNot Nothing Then
            _CurrentValue.Clear()
        End If

    End Sub


    Property ObjDefsKey As String Implements IObjDefs.ObjDefsKey
        Get
            Return _objDefsKey
        End Get
        Set(ByVal value As String)
            _objDefsKey = value
        End Set
    End Property

    Property ObjDefsSubKey As String Implements IObjDefs.ObjDefsSubKey
        Get
            Return _objDefsSubKey
        End Get
        Set(ByVal value As String)
            _objDefsSubKey = value
        End Set
    End Property
End Class
