' Extends the WinForms group box with a Text setter that marshals to the UI thread, re-raised
' child add and remove events, and a one-time layout shift for wrapped captions. When the caption
' wraps onto extra lines, the first paint that measures a positive extra height moves every child
' down by that amount. It then sets a flag so the shift never repeats. Print-client requests are
' answered as handled and never reach the base class.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Class BaslerGroupBox
    Inherits GroupBox
#Region "Delegates"
    Private Delegate Sub SetTextDelegate(ByVal [text] As System.String)
#End Region
#Region "Private Variables"
    Private Const WM_PRINTCLIENT As Integer = &H318
    ''' <summary>
    ''' Set once children have been shifted for a wrapped caption; it stays False while the measured
    ''' extra height is zero, so each paint measures again.
    ''' </summary>
    Private _layoutUpdated As Boolean = False
#End Region

#Region "Public Constructor"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Re-raised from the group box's own ControlAdded and ControlRemoved handlers with the same
    ''' sender and arguments.
    ''' </summary>
    Public Event ChildControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs)
    Public Event ChildControlRemoved(ByVal sender As Object, ByVal e As ControlEventArgs)

#End Region

#Region "Properties"
    ''' <summary>
    ''' Overridden to specifically allow cross-thread updates.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' if this drops is a calling between threads, use Invoke to execute the callto SetText
            SetText(value)
        End Set
    End Property

#End Region

#Region "Public Methods"


#End Region

#Region "Overriden Methods"

    ''' <summary>
    ''' Overriden to give the user control the ability to set DoubleBuffering
    ''' </summary>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case WM_PRINTCLIENT
                ' A result of 1 reports the message as handled, and skipping MyBase.WndProc keeps
                ' the base group box from drawing into the supplied device context.
                m.Result = New IntPtr(1)
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

#End Region

#Region "Private Methods"
    Private Sub BaslerGroupBox_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        RaiseEvent ChildControlAdded(sender, e)
    End Sub

    Private Sub BaslerGroupBox_ControlRemvoed(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved
        RaiseEvent ChildControlRemoved(sender, e)
    End Sub
    Private Sub SetText(ByVal [text] As String)
        ' if the passed in text is different from the current text
        If ([text] <> MyBase.Text) Then
            If InvokeRequired Then
                Invoke(New SetTextDelegate(AddressOf SetText), [text])
            Else
                MyBase.Text = [text]
            End If
        End If
    End Sub

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Measures the caption word-wrapped to the box width minus 14 and returns how much taller it
    ''' is than one font line; for a 13-pixel font that wraps onto two lines, 26 - 13 gives 13.
    ''' </summary>
    Protected Shared Function GetGroupboxTextHeightExtra(ByVal box As GroupBox) As Integer
        Dim flags As TextFormatFlags = TextFormatFlags.TextBoxControl Or TextFormatFlags.WordBreak Or TextFormatFlags.PreserveGraphicsClipping Or TextFormatFlags.PreserveGraphicsTranslateTransform
        Dim rect As New Rectangle(0, 0, box.Width - 14, box.Height)
        Dim sz As Size

        Using g As Graphics = Application.OpenForms(0).CreateGraphics()
            sz = TextRenderer.MeasureText(g, box.Text, box.Font, rect.Size, flags)
        End Using
        Return sz.Height - box.Font.Height
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Each child keeps its X, width and height; only Y moves, through BoundsSpecified.Y.
    ''' </summary>
    Private Sub BaslerGroupBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If Not _layoutUpdated Then
            Dim height As Integer = GetGroupboxTextHeightExtra(Me)
            If height > 0 Then
                For Each ctrl As Control In Controls
                    ctrl.SetBounds(ctrl.Location.X, ctrl.Location.Y + height, ctrl.Width, ctrl.Height, BoundsSpecified.Y)
                Next

                _layoutUpdated = True
            End If
        End If

    End Sub


#End Region

End Class
