' A single-value meter with a units label. The constructor points uiBaseValue at uiValue, so value
' writes land in that label. InitComplete, after the base setup, copies the text decoration's
' units into uiUnit and clears it when none are set. ShowUnits and Units map directly onto the
' unit label's visibility and text.
Imports System.ComponentModel

Public Class EZMeterValue

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControls()

    End Sub

    Private Sub InitControls()
        ' Runs right after InitializeComponent, so uiValue already exists when it is aliased.
        uiBaseValue = uiValue
    End Sub

    Public Overrides Sub InitComplete()
        Call MyBase.InitComplete()
        'USE ONE COLUMNS when the units property has not been assigned.
        If Prop_TextDecoration IsNot Nothing Then
            ' A Nothing or empty Units value blanks the label, since VB compares Nothing as equal
            ' to String.Empty. With "A", the label shows "A".
            If (Prop_TextDecoration.Units Is Nothing Or Prop_TextDecoration.Units = String.Empty) Then
                uiUnit.Text = String.Empty
            Else
                uiUnit.Text = Prop_TextDecoration.Units
            End If
        End If
    End Sub

#Region "Properties"

    <Description("Shows or Hides the Units")> _
    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(False)>
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ShowUnits() As Boolean
        Set(ByVal Value As Boolean)
            uiUnit.Visible = Value
        End Set
        Get
            Return uiUnit.Visible
        End Get
    End Property

    <Category("Basler Properties")> _
    <Browsable(True)> _
    <Localizable(True)>
    Public Property Units() As String
        Set(ByVal Value As String)
            uiUnit.Text = Value
        End Set
        Get
            Return uiUnit.Text
        End Get
    End Property

#End Region

End Class
