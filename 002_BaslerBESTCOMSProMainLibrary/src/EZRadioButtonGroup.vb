''' <summary>
''' Places an EZRadioButton (uiRB) inside the group box uiGrp and registers it as the wrapped
''' settings control. The group box text comes from Caption, or from the radio button's text
''' decoration once initialization completes.
''' </summary>
Public Class EZRadioButtonGroup
    Inherits EZSettingsControlWrapper

    'find the control and put it in this group
    Private _caption As String = String.Empty

    ''' <summary>
    ''' This call is required by the designer.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        MyBase.InitWrapper(uiRB)
        ' Makes the radio button report saved values with this group as the sender.
        uiRB.GroupContainer = Me
    End Sub
    Public Overrides Sub DXEventInitComplete()
        MyBase.DXEventInitComplete()
        ' When a text decoration is present, its caption replaces any Caption text set earlier.
        If (uiRB.Prop_TextDecoration IsNot Nothing) Then uiGrp.Text = uiRB.Prop_TextDecoration.Caption
    End Sub
    Public Function GetEZRadioButton() As EZRadioButton
        Return uiRB
    End Function

#Region "Properties"
    <ComponentModel.Description("Sets text of the caption"), ComponentModel.Category("EZProperties"), ComponentModel.Browsable(True), ComponentModel.Localizable(True), ComponentModel.DefaultValue("")>
    Public Property Caption As String
        Get
            Return _caption
        End Get
        Set(value As String)
            _caption = value
            uiGrp.Text = _caption
        End Set
    End Property

#End Region

End Class
