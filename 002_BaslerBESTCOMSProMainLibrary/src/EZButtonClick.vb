' Settings control built around a single button. A click runs only when CanSave allows it. It then
' validates and either shows the error text in a message box or reports the change through
' Fnvalchanged and EvtDataSaved, and afterwards calls an after-click hook. OnButtonClick and
' OnAfterButtonClick are overridable, so derived controls can change the save step or add work
' after it. The designer properties write straight through to the button and its tooltip. Once the
' text decoration caption is initialized, it replaces the button text when init completes.
Imports System.ComponentModel

Public Class EZButtonClick : Inherits EZSettingsControl

    Private _caption As String = String.Empty
    Private _image As Image = Nothing
    Private _sizeToContents As Boolean = True
    Private _tooltip As String = String.Empty

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

    Public Overrides Sub DXEventInitComplete()
        MyBase.DXEventInitComplete()

        ' Only the button text is replaced here; _caption keeps the value last given to the
        ' Caption property, so the getter can differ from what the button shows.
        If Not Prop_TextDecoration Is Nothing AndAlso Prop_TextDecoration.Initialized Then
            Me.uiButton.Text = Prop_TextDecoration.Caption
        End If

    End Sub

    ''' <summary>
    ''' Read-only disables the button, so no click, and hence no validation or save, can start.
    ''' </summary>
    Public Overrides Sub DXReadOnly(ByVal ro As Boolean)
        MyBase.DXReadOnly(ro)
        Me.uiButton.Enabled = Not ro
    End Sub

    Protected Overridable Sub OnButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sErr As String = String.Empty
        ' A failed check sends no change notification and does not call EvtDataSaved; the message
        ' shown is whatever ValidateDataCustom put in sErr.
        If Not Me.ValidateDataCustom(Me, sErr) Then
            MsgBox(sErr)
        Else
            ' Notify status form that value changed.
            Me.Fnvalchanged.Invoke(Boolean.TrueString, Me)
            Me.EvtDataSaved()
        End If
    End Sub

    Protected Overridable Sub OnAfterButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub uiButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiButton.Click
        If Me.CanSave Then
            OnButtonClick(sender, e)
            ' This runs whether or not validation passed; the whole sequence is skipped when
            ' CanSave is False.
            OnAfterButtonClick(sender, e)
        End If
    End Sub

#Region "Properties"


    <Description("Caption")> _
    <Category("Basler Properties")>
    <Localizable(True)> _
    <DefaultValue("")> _
    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal Value As String)
            _caption = Value
            Me.uiButton.Text = Value
        End Set
    End Property

    <Description("Image")>
    <Category("Basler Properties")>
    <Localizable(False)> _
    Public Property Image() As Image
        Get
            Return _image
        End Get
        Set(ByVal Value As Image)
            _image = Value
            Me.uiButton.Image = _image
        End Set
    End Property


    <Description("SizeToContents")> _
    <Category("Basler Properties")> _
    <Localizable(False)> _
    <DefaultValue(True)> _
    Public Property SizeToContents() As Boolean
        Get
            Return _sizeToContents
        End Get
        Set(ByVal Value As Boolean)
            _sizeToContents = Value
            ' True docks the button to fill the control; False undocks it and leaves its size to
            ' GrowAndShrink autosizing.
            If (_sizeToContents) Then
                Me.uiButton.Dock = DockStyle.Fill
            Else
                Me.uiButton.Dock = DockStyle.None
                Me.uiButton.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            End If
        End Set
    End Property

    <Description("Button Tool Tip")> _
    <Category("Basler Properties")> _
    <Localizable(True)> _
    <DefaultValue("")> _
    Public Property ButtonToolTip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.uiButtonToolTip.SetToolTip(Me.uiButton, _tooltip)
        End Set
    End Property

    <Description("The background color of the Button")> _
    <Category("Basler Properties")> _
    <Localizable(True)> _
    Public Property ButtonBackColor() As Color
        Get
            Return Me.uiButton.BackColor
        End Get
        Set(ByVal value As Color)
            Me.uiButton.BackColor = value
        End Set
    End Property
#End Region

End Class
