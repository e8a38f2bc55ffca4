' Meter text display made of a caption label and a value label. The constructor hands uiValue to
' the base as uiBaseValue, and Init collects the values of Custom meter properties as flags.
' InitComplete sets the caption from the text decoration and then blanks it when a HideCaption
' flag is present. Caption and ShowCaption read and write the caption label directly, with no
' field of their own.
Imports System.ComponentModel

Public Class EZMeterTextUniColumn
    Inherits EZMeterTextBase

    Private Const HIDE_CAPTION As String = "HideCaption"
    Private Const SHOW_CAPTION As String = "ShowCaption"

    Private originalTextColor As System.Drawing.Color

    Private dictCustom As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControls()
    End Sub
#End Region

    Public Overrides Sub Init(ByVal app As IApplication, ByVal proplst As List(Of DXMeterProperty))
        MyBase.Init(app, proplst)

        If Not proplst Is Nothing Then
            For Each prop In proplst
                Select Case prop.PropertyType
                    Case DXMeterProperty.Types.Custom
                        ' Dictionary.Add throws ArgumentException if two Custom properties carry
                        ' the same value; every flag stored here is True.
                        dictCustom.Add(prop.Value, True)
                End Select
            Next
        End If

    End Sub

    Public Overrides Sub InitComplete()
        MyBase.InitComplete()

        If Not Prop_TextDecoration Is Nothing AndAlso Not Prop_TextDecoration.Caption Is Nothing Then
            Me.uiCaption.Text = Prop_TextDecoration.Caption
        End If

        Dim bValue As Boolean = False

        If Not dictCustom Is Nothing Then

            If dictCustom.TryGetValue(SHOW_CAPTION, bValue) Then
                If bValue = False Then
                    Me.uiCaption.Text = String.Empty
                End If
            End If

            ' This is checked after the decoration caption is applied, so it overrides it; the
            ' text is emptied but the label stays visible.
            If dictCustom.TryGetValue(HIDE_CAPTION, bValue) Then
                If bValue = True Then
                    Me.uiCaption.Text = String.Empty
                End If
            End If

        End If

    End Sub

#Region "Display"
    Private Sub InitControls()
        Me.uiBaseValue = Me.uiValue
        Me.originalTextColor = Me.uiValue.ForeColor
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' The Caption of the label
    ''' </summary>
    <Description("Sets the text of the caption")> _
    <Category("EZProperties")> _
    <Browsable(True)> _
    <Localizable(True)> _
    Public Property Caption() As String
        Get
            ' Returns the label's current text, so after a HideCaption flag this is empty even if
            ' a decoration caption was set.
            Return Me.uiCaption.Text
        End Get
        Set(ByVal _value As String)
            Me.uiCaption.Text = _value
        End Set
    End Property

    ''' <summary>
    ''' The Show/Hide Caption of the label
    ''' </summary>
    <Description("Shows or Hides the Caption")> _
    <Category("EZProperties")> _
    <Browsable(True)> _
    <Localizable(False)> _
    Public Property ShowCaption() As Boolean
        Get
            ' WinForms Visible also reads False while any parent is hidden, so this can differ
            ' from the last value set.
            Return Me.uiCaption.Visible
        End Get
        Set(ByVal _value As Boolean)
            Me.uiCaption.Visible = _value
        End Set
    End Property
#End Region

End Class
