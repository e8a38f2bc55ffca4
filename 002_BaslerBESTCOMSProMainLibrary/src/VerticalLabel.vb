Imports System.Drawing.Text

''' <summary>
''' A label whose text runs vertically: BottomUp reads from bottom to top, TopBottom from top to
''' bottom, None draws it like a plain label.
''' </summary>
Public Class VerticalLabel
    Inherits Label

    ''' <summary>
    ''' Applied before MeasureString, so the measured size matches what DrawString then draws.
    ''' </summary>
    Public Property RenderingMode As TextRenderingHint = TextRenderingHint.SystemDefault
    Public Property TextDrawMode As DrawMode = DrawMode.BottomUp
    Public Property TransparentBackground As Boolean

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If TextDrawMode = DrawMode.None Then
            MyBase.OnPaint(e)
            Return
        End If
        ' With TransparentBackground set, nothing is painted behind the text.
        If Not TransparentBackground Then
            Using back As New SolidBrush(BackColor)
                e.Graphics.FillRectangle(back, ClientRectangle)
            End Using
        End If
        e.Graphics.TextRenderingHint = RenderingMode
        ' Measured unrotated: after rotation, size.Width runs along the control's height and
        ' size.Height along its width.
        Dim size As SizeF = e.Graphics.MeasureString(Text, Font)
        If TextDrawMode = DrawMode.BottomUp Then
            ' Moves the origin to the bottom-left and rotates so that x points up. The last
            ' translate centres the text: with Height 100 and a text width of 60, it starts 20 up
            ' from the bottom.
            e.Graphics.TranslateTransform(0, Height)
            e.Graphics.RotateTransform(270)
            e.Graphics.TranslateTransform((Height - size.Width) / 2, (Width - size.Height) / 2)
        Else
            ' Moves the origin to the top-right and rotates 90 degrees so that x points down and y
            ' points left, then centres the text the same way.
            e.Graphics.TranslateTransform(Width, 0)
            e.Graphics.RotateTransform(90)
            e.Graphics.TranslateTransform((Height - size.Width) / 2, (Width - size.Height) / 2)
        End If
        Using fore As New SolidBrush(ForeColor)
            e.Graphics.DrawString(Text, Font, fore, 0, 0)
        End Using
        ' Undoes the rotation, so that later drawing on this Graphics is not rotated.
        e.Graphics.ResetTransform()
    End Sub
End Class
