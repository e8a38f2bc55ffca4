' A dialog box that works like MessageBox.Show but adds a details text box below the main message.
' Initialize must run before the form is shown: it stores the button set and the resize flag,
' labels the three buttons and picks the icon. When a button is clicked, its handler turns that
' button and the stored button set into a DialogResult and closes the form. The Closing handler
' turns any other way of closing into Cancel. The Shown handler can enlarge the form to fit the
' details text and then centres it again.
Imports System.ComponentModel

Friend Class CustomMessageBox
#Region " Private Data "

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Utilities.CustomMessageBox")

    ''' <summary>
    ''' Records which of the three buttons closed the form, whatever its label. None means the form
    ''' was closed some other way, which the Closing handler checks.
    ''' </summary>
    Public Enum ButtonPressed
        None
        Button1
        Button2
        Button3
    End Enum

    Private _buttonPressed As ButtonPressed = ButtonPressed.None
    ''' <summary>
    ''' Kept from Initialize so that each click handler can map its button to a DialogResult. The
    ''' default of OK means only the middle button is used.
    ''' </summary>
    Private _buttons As MessageBoxButtons = MessageBoxButtons.OK
    ''' <summary>
    ''' Read in the Shown handler; when False, the form keeps whatever size it already has.
    ''' </summary>
    Private _sizeToFitDetails As Boolean

#End Region

#Region " Construction and Initialization "
    ''' <summary>
    ''' Default (parameterless) constructor required by the designer.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Intended to be called by the functions that mimic the functionality of MessageBox.Show
    ''' </summary>
    ''' <param name="message"></param>
    ''' <param name="messageDetails"></param>
    ''' <param name="caption"></param>
    ''' <param name="buttons"></param>
    ''' <param name="messageIcon"></param>
    ''' <param name="wrapMessageDetails"></param>
    ''' <remarks></remarks>
    Friend Sub Initialize(message As String, messageDetails As String, caption As String, buttons As MessageBoxButtons, messageIcon As MessageBoxIcon, wrapMessageDetails As Boolean, Optional sizeToFitDetails As Boolean = True)
        ' All controls are set here rather than in the constructor, so a caller must call
        ' Initialize after New and before showing the form.
        uiMessage.Text = message
        Me.Text = caption
        uiMessageDetails.Text = messageDetails
        uiMessageDetails.WordWrap = wrapMessageDetails
        _buttons = buttons
        _sizeToFitDetails = sizeToFitDetails
        InitButtons(buttons)
        InitIcon(messageIcon)
    End Sub
#End Region

#Region " Private Methods "
    ''' <summary>
    ''' The first button takes the first choice and the third button takes the last or cancelling
    ''' choice. The middle button is used only in three-button sets, and is hidden in two-button
    ''' sets so those choices sit on the outer buttons. OK, and any value not listed, shows only the
    ''' middle button. Labels come from MLString.ml_string with an English default text.
    ''' </summary>
    Private Sub InitButtons(buttons As MessageBoxButtons)
        Select Case buttons

            Case MessageBoxButtons.OKCancel
                uiButton1.Text = MLString.ml_string(2, "OK")
                uiButton2.Visible = False
                uiButton3.Text = MLString.ml_string(16, "Cancel")

            Case MessageBoxButtons.YesNo
                uiButton1.Text = MLString.ml_string(47, "Yes")
                uiButton2.Visible = False
                uiButton3.Text = MLString.ml_string(48, "No")

            Case MessageBoxButtons.YesNoCancel
                uiButton1.Text = MLString.ml_string(47, "Yes")
                uiButton2.Text = MLString.ml_string(48, "No")
                uiButton3.Text = MLString.ml_string(16, "Cancel")

            Case MessageBoxButtons.RetryCancel
                uiButton1.Text = MLString.ml_string(49, "Retry")
                uiButton2.Visible = False
                uiButton3.Text = MLString.ml_string(16, "Cancel")

            Case MessageBoxButtons.AbortRetryIgnore
                uiButton1.Text = MLString.ml_string(50, "Abort")
                uiButton2.Text = MLString.ml_string(49, "Retry")
                uiButton3.Text = MLString.ml_string(51, "Ignore")

            Case Else
                uiButton1.Visible = False
                uiButton2.Text = MLString.ml_string(2, "OK")
                uiButton3.Visible = False

        End Select
    End Sub

    ''' <summary>
    ''' None and any value not listed fall to Case Else and show the Information icon.
    ''' </summary>
    Private Sub InitIcon(messageIcon As MessageBoxIcon)
        Select Case messageIcon

            Case MessageBoxIcon.Error
                uiPictureBox.Image = SystemIcons.Error.ToBitmap()

            Case MessageBoxIcon.Information
                ' This case also handles MessageBoxIcon.Asterisk since it has the same value
                uiPictureBox.Image = SystemIcons.Asterisk.ToBitmap()

            Case MessageBoxIcon.Question
                uiPictureBox.Image = SystemIcons.Question.ToBitmap()

            Case MessageBoxIcon.Warning
                ' This case also handles MessageBoxIcon.Exclamation since they have the same value
                uiPictureBox.Image = SystemIcons.Exclamation.ToBitmap()

            Case Else
                uiPictureBox.Image = SystemIcons.Information.ToBitmap()

        End Select
    End Sub
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' The labels from InitButtons decide the mapping, for example YesNo gives Yes here. Case Else
    ''' covers OK, where this button is hidden.
    ''' </summary>
    Private Sub uiButton1_Click(sender As Object, e As EventArgs) Handles uiButton1.Click
        _buttonPressed = ButtonPressed.Button1
        Select Case _buttons
            Case MessageBoxButtons.OKCancel
                DialogResult = DialogResult.OK

            Case MessageBoxButtons.YesNoCancel, MessageBoxButtons.YesNo
                DialogResult = DialogResult.Yes

            Case MessageBoxButtons.RetryCancel
                DialogResult = DialogResult.Retry

            Case MessageBoxButtons.AbortRetryIgnore
                DialogResult = DialogResult.Abort

            Case Else
                DialogResult = DialogResult.Cancel

        End Select

        ' Setting DialogResult only closes a form shown with ShowDialog; Close also ends a form
        ' shown with Show.
        Me.Close()
    End Sub

    ''' <summary>
    ''' This button is visible only for OK, YesNoCancel and AbortRetryIgnore, so Case Else applies
    ''' only to a button set whose middle button is hidden.
    ''' </summary>
    Private Sub uiButton2_Click(sender As Object, e As EventArgs) Handles uiButton2.Click
        _buttonPressed = ButtonPressed.Button2
        Select Case _buttons

            Case MessageBoxButtons.OK
                DialogResult = DialogResult.OK

            Case MessageBoxButtons.YesNoCancel
                DialogResult = DialogResult.No

            Case MessageBoxButtons.AbortRetryIgnore
                DialogResult = DialogResult.Retry

            Case Else
                DialogResult = DialogResult.Cancel

        End Select

        Me.Close()
    End Sub

    ''' <summary>
    ''' Case Else gives Cancel for OKCancel, YesNoCancel and RetryCancel, whose third button is
    ''' labelled Cancel.
    ''' </summary>
    Private Sub uiButton3_Click(sender As Object, e As EventArgs) Handles uiButton3.Click
        _buttonPressed = ButtonPressed.Button3

        Select Case _buttons

            Case MessageBoxButtons.AbortRetryIgnore
                DialogResult = DialogResult.Ignore

            Case MessageBoxButtons.YesNo
                DialogResult = DialogResult.No

            Case Else
                DialogResult = DialogResult.Cancel

        End Select

        Me.Close()
    End Sub

    ''' <summary>
    ''' The click handlers set _buttonPressed before they call Close, so the result they chose is
    ''' not overwritten here.
    ''' </summary>
    Private Sub CustomMessageBox_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' If the user closed the form without using the buttons, go with a result of cancel.
        If _buttonPressed = ButtonPressed.None Then
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub CustomMessageBox_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If Not _sizeToFitDetails Then
            'Other code sets your desired size
            Exit Sub
        End If
        'I add in the margins to make the final size right.
        Dim detailsMargin As New Padding()
        ' These are the gaps from the details box's bottom and right edges to the form's outer
        ' edges, so the resized form keeps the same space around the box.
        detailsMargin.Bottom = Size.Height - uiMessageDetails.Bottom
        detailsMargin.Right = Size.Width - uiMessageDetails.Right
        'Determine the message details layout area.
        'This is the max size of the message but you could replace
        'this with a fixed size.
        Dim layoutArea As New SizeF()
        ' This is the largest area the details text may take up while the form stays within
        ' MaximumSize.
        layoutArea.Height = Me.MaximumSize.Height -
                            uiMessageDetails.Top - detailsMargin.Bottom
        layoutArea.Width = Me.MaximumSize.Width -
                           uiMessageDetails.Left - detailsMargin.Right
        'Use the Graphics.MeasureString method to determine the size
        'required for the message.
        Using gfx As Graphics = Me.CreateGraphics()
            'Determine the required size for the message details.
            Dim detailsLayoutSize As SizeF =
                               gfx.MeasureString(uiMessageDetails.Text,
                                          uiMessageDetails.Font, layoutArea)
            'Determine the new form size.
            Dim newWidth As Integer =
                       CInt(Math.Max(detailsLayoutSize.Width +
                                SystemInformation.VerticalScrollBarWidth,
                                uiMessageDetails.Width))
            ' A scroll bar allowance is added to the measured text size, and Math.Max keeps the
            ' box from shrinking below its designed size. For example, text measuring 300 wide in
            ' a box 250 wide, with a 17-pixel scroll bar, gives a width of 317.
            Dim newHeight As Integer =
                        CInt(Math.Max(detailsLayoutSize.Height +
                                 SystemInformation.HorizontalScrollBarArrowWidth,
                                 uiMessageDetails.Height))
            'Set the new form size.
            Dim newMessageDetailsTop As Integer =
                        uiMessageDetails.Top + newHeight + detailsMargin.Bottom
            ' This value is used as the new form width and newMessageDetailsTop as the new height.
            ' For example, a left of 60, a width of 317 and a right margin of 20 give a width of
            ' 397.
            Dim newMessageDetailsLeft As Integer =
                        uiMessageDetails.Left + newWidth + detailsMargin.Right
            ' BoundsSpecified.Size makes the call ignore the 0,0 location, so only the size
            ' changes.
            Me.SetBounds(0, 0,
                newMessageDetailsLeft, newMessageDetailsTop,
                BoundsSpecified.Size)
            ' The size change keeps the top-left corner fixed, so the form is centred again, over
            ' its owner when it has one and otherwise on the desktop.
            If (Me.Owner IsNot Nothing) Then
                FormUtils.CenterChildFormInOwner(Me, Me.Owner, False)
            Else
                FormUtils.CenterInDesktop(Me)
            End If
        End Using

    End Sub
#End Region

End Class
