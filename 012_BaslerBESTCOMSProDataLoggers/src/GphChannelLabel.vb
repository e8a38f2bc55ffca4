' A user control with two stacked text labels. Double-clicks on the control or on either label are
' all raised as one LabelDblClick event, which passes the control itself so one handler can serve
' many instances.
Option Explicit On
Option Strict On

Friend Class GphChannelLabel
    Inherits System.Windows.Forms.UserControl
#Region "Events"
    Public Event LabelDblClick(ByVal sender As GphChannelLabel)
#End Region

#Region "Construction and Destruction"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Control Event Handlers"
    ''' <summary>
    ''' This one handler is wired to the control and to both child labels, so a double-click
    ''' anywhere on the control gives exactly one LabelDblClick.
    ''' </summary>
    Private Sub GphChannelLabel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick, uiLabel1.DoubleClick, uiLabel2.DoubleClick
        RaiseEvent LabelDblClick(Me)
    End Sub
#End Region

#Region "Label"
    Public Sub SetLabel1(ByVal txt As String)
        uiLabel1.Text = txt
    End Sub

    ''' <summary>
    ''' Text is mapped onto the first label, so setting Text and calling SetLabel1 change the same
    ''' thing.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return uiLabel1.Text
        End Get
        Set(ByVal value As String)
            uiLabel1.Text = value
        End Set
    End Property

    Public Sub SetLabel2(ByVal txt As String)
        uiLabel2.Text = txt
    End Sub

    ''' <summary>
    ''' Sets the same color on the container and on both labels, so the whole control shows one
    ''' color.
    ''' </summary>
    Public Sub SetBackColor(ByVal clr As System.Drawing.Color)
        Me.BackColor = clr
        uiLabel1.BackColor = clr
        uiLabel2.BackColor = clr
    End Sub
#End Region

End Class
