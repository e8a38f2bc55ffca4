''' <summary>
'''   EZMeterText Class is a control that displays the unformatted value form the EZMeter 
'''      size should be adjusted by user
'''   
''' </summary>
''' <remarks></remarks>
Public Class EZMeterText
    Inherits EZMeterTextBase


    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        Call InitControls()

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Text of the Caption label
    ''' </summary>
    <System.ComponentModel.Description("Sets the text of the caption, to Show or Hide the caption set the ShowCaption property"), _
    System.ComponentModel.Category("Basler Properties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(True)> _
    Public Property Caption() As String
        Get
            Return Me.uiCaption.Text
        End Get
        Set(ByVal value As String)
            Me.uiCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Show the Caption label
    ''' </summary>
    <System.ComponentModel.Description("Shows or Hides the Caption"), _
    System.ComponentModel.Category("Basler Properties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(False)> _
    Public Property ShowCaption() As Boolean
        Get
            Return Me._showCaption
        End Get
        Set(ByVal value As Boolean)
            Me._showCaption = value
            If value Then
                uiCaption.Visible = True
            Else
                uiCaption.Visible = False
            End If
            ' Width shares depend on both flags, so the layout is recomputed whenever either one
            ' changes.
            Call ResizeMe()
        End Set
    End Property

    ''' <summary>
    ''' Show the Units label
    ''' </summary>
    <System.ComponentModel.Description("Shows or Hides the Units"), _
    System.ComponentModel.Category("Basler Properties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(False)> _
    Public Property ShowUnits() As Boolean
        Get
            Return Me._showUnits
        End Get
        Set(ByVal value As Boolean)
            Me._showUnits = value
            If value Then
                uiUnit.Visible = True
            Else
                uiUnit.Visible = False
            End If
            Call ResizeMe()
        End Set
    End Property

    ''' <summary>
    ''' Text of the Units label
    ''' </summary>
    <System.ComponentModel.Category("Basler Properties"), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Localizable(False)> _
    Public Property Units() As String
        Get
            Return Me.uiUnit.Text
        End Get
        Set(ByVal value As String)
            Me.uiUnit.Text = value
        End Set
    End Property


#End Region

#Region "Variables"

    ''' <summary>
    ''' Show Caption as boolean
    ''' </summary>
    Private _showCaption As Boolean = True
    ''' <summary>
    ''' Show units text
    ''' </summary>
    Private _showUnits As Boolean = True
    ''' <summary>
    ''' Show Rated values (Not implemeted here)
    ''' </summary>
    Private _showRatedValues As Boolean = True
#End Region

    Public Overrides Sub InitComplete()
        MyBase.InitComplete()

        ' Caption and units from the meter properties replace the designer text only when the
        ' decoration is present and initialized.
        If Me.Prop_TextDecoration IsNot Nothing AndAlso Me.Prop_TextDecoration.Initialized Then
            Me.uiCaption.Text = Me.Prop_TextDecoration.Caption
            Me.uiUnit.Text = Me.Prop_TextDecoration.Units
        End If

    End Sub
    Private Sub InitControls()

        ' Must run after InitializeComponent, since uiValue is created there; before that
        ' uiBaseValue would be Nothing.
        Me.uiBaseValue = uiValue
    End Sub
    ''' <summary>
    ''' Based on the visibility properties sets the widths of the value caption and units captions on
    '''     initialziation and on resize
    ''' </summary>
    Private Sub ResizeMe()
        If Me._showCaption Then
            ' Widths are fractions of the control: caption 50%, value 30%, units 20%. At a width
            ' of 200 that gives 100, 60 and 40.
            Me.uiCaption.Width = CInt(0.5 * Me.Width)
        Else
            Me.uiCaption.Width = 0
        End If

        If Me._showUnits Then
            If Me._showCaption Then
                Me.uiValue.Width = CInt(0.3 * Me.Width)
                Me.uiUnit.Width = CInt(0.2 * Me.Width)
            Else
                Me.uiValue.Width = CInt(0.5 * Me.Width)
                Me.uiUnit.Width = CInt(0.5 * Me.Width)
            End If
        Else
            If Me._showCaption Then
                Me.uiValue.Width = CInt(0.5 * Me.Width)
            Else
                Me.uiValue.Width = Me.Width
            End If
        End If

    End Sub
    ''' <summary>
    ''' Resize event, resizes the display captions
    ''' </summary>
    Private Sub EZMeterText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the proportions when the control is resized.
        Call ResizeMe()

    End Sub

End Class
