Imports System.Runtime.InteropServices


Public NotInheritable Class FormUtils

    Private Sub New()
    End Sub


#Region "Remove X Button"
    ''' <summary>
    ''' SC_CLOSE is the system-menu Close command. With MF_BYCOMMAND, RemoveMenu finds the item
    ''' by that command id rather than by position.
    ''' </summary>
    Private Const SC_CLOSE As Integer = &HF060
    Private Const MF_BYCOMMAND As Integer = &H0

    Private Declare Function GetSystemMenu Lib "user32" _
                    (ByVal hwnd As Integer, ByVal bRevert As Integer) As Integer

    Private Declare Function RemoveMenu Lib "user32" _
                    (ByVal hMenu As Integer, ByVal nPosition As Integer, _
                     ByVal wFlags As Integer) As Integer
    Public Shared Sub RemoveXButton(ByVal form As IWin32Window)
        ' Handles pass through these Declare statements as 32-bit Integer. Reading Handle on a
        ' Form creates its window if it does not exist yet.
        Dim handle As Integer = form.Handle.ToInt32()

        ' GetSystemMenu with bRevert 0 returns the window's menu for editing. A zero result
        ' means failure, which is only logged through EventUtils and raises no exception.
        If RemoveMenu(GetSystemMenu(handle, 0), SC_CLOSE, MF_BYCOMMAND) = 0 Then
            EventUtils.AddEventToEventLog("Unable to remove XButton")
        End If
    End Sub
#End Region


#Region "Show and center forms"

    ''' <summary>
    ''' Centers a child form in its owner or centers in desktop if no owner.
    ''' </summary>
    Public Shared Sub CenterChildFormInOwner(ByVal child As Form, ByVal owner As Form, _
                                  Optional ByVal centerInScreenOnly As Boolean = False)
        ' Is there no owner?
        If owner Is Nothing OrElse centerInScreenOnly Then
            ' StartPosition takes effect only when the form is first shown, so this call must
            ' come before Show.
            child.StartPosition = FormStartPosition.CenterScreen
            Return
        End If

        Dim x As Integer = 0
        Dim y As Integer = 0

        ' Worked example: an owner at (100, 50) with client 800 x 600 and a child client of
        ' 400 x 300 gives (300, 200). CInt rounds a .5 result to the nearest even integer.
        x = CInt(owner.Location.X + (owner.ClientSize.Width / 2) - _
                            (child.ClientSize.Width / 2))
        y = CInt(owner.Location.Y + (owner.ClientSize.Height / 2) - _
                            (child.ClientSize.Height / 2))

        ' Is the calculated point outside the owner form?  This would be the case
        ' for owner forms whose situated on secondary monitors.
        Dim monitor As Rectangle = Screen.FromControl(owner).WorkingArea
        ' Only the top-left corner is tested against the owner's monitor. When it falls
        ' outside, the child is centered in that monitor's working area instead.
        If Not monitor.Contains(New Point(x, y)) Then
            ' Yes
            x = CInt(monitor.Location.X + (monitor.Width / 2) - (child.ClientSize.Width / 2))
            y = CInt(monitor.Location.Y + (monitor.Height / 2) - (child.ClientSize.Height / 2))
        End If

        child.Location = New Point(x, y)
    End Sub

    ''' <summary>
    ''' Centers a child form in its parent container or if the holder
    ''' is Nothing, the form is centered in the parent window.
    '''  </summary>
    ''' <param name="child">The form to center.</param>
    ''' <param name="owner">The container in which to center child.</param>
    ''' <param name="centerInScreenOnly">True, centers child in the input Screen object,
    ''' false, centers child in owner.</param>
    Public Shared Sub CenterChildInOwner(ByVal child As Form, ByVal owner As ContainerControl, _
                                   Optional ByVal centerInScreenOnly As Boolean = False)
        ' Is there no owner?
        If owner Is Nothing OrElse centerInScreenOnly Then
            ' Falls back to CenterInDesktop, which may maximize a large form instead of
            ' centering it.
            FormUtils.CenterInDesktop(child)
            Return
        End If

        Dim x As Integer = 0
        Dim y As Integer = 0

        ' Location is relative to the parent for nested containers, so it is converted to screen
        ' coordinates. This will calculate the temp address
        Dim ownerLocation As Point = If(owner.Parent Is Nothing, owner.Location, owner.Parent.PointToScreen(owner.Location))
        x += CInt(ownerLocation.X + (owner.ClientSize.Width / 2) - (child.ClientSize.Width / 2))
        y += CInt(ownerLocation.Y + (owner.ClientSize.Height / 2) - (child.ClientSize.Height / 2))

        ' If the absolute value is less than 0 then use the absolute address of the owner
        If x < 0 Then
            ' A child wider or taller than its owner can get a negative position, which is
            ' aligned to the owner's edge instead. Example: an owner at x 10 with client width
            ' 300 and a child width of 500 gives -90, so x becomes 10.
            x = ownerLocation.X
        End If
        If y < 0 Then
            y = ownerLocation.Y
        End If

        ' Use the temp address to set the location value.
        child.SetBounds(x, y, 0, 0, BoundsSpecified.Location)

    End Sub

    ''' <summary>
    ''' Centers the input form in the current screen.
    ''' If Form width or height is more than width or height of screen, maximizes the form.  
    '''  </summary>
    ''' <param name="theForm">The form to center.</param>
    Public Shared Sub CenterInDesktop(ByVal theForm As Form)
        If (theForm Is Nothing) Then
            Exit Sub
        End If
        Dim x As Integer = 0
        Dim y As Integer = 0

        ' The working area of the monitor holding the form, excluding the taskbar.
        Dim rect As Rectangle = Screen.GetWorkingArea(theForm)
        ' A form within 50 pixels of the working area in either dimension is maximized instead
        ' of centered. The outer size is tested here, while the centering below uses
        ' ClientSize.
        If (theForm.Width > rect.Width - 50) Or (theForm.Height > rect.Height - 50) Then
            theForm.WindowState = FormWindowState.Maximized
        Else
            ' Worked example: a working area of 1920 x 1040 at (0, 0) and a client of 800 x
            ' 600 give (560, 220).
            x = CInt(rect.Width / 2 - theForm.ClientSize.Width / 2) + rect.X
            y = CInt(rect.Height / 2 - theForm.ClientSize.Height / 2) + rect.Y
            ' BoundsSpecified.Location makes the zero width and height arguments ignored.
            theForm.SetBounds(x, y, 0, 0, BoundsSpecified.Location)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Set the Size of the form based on the width and Height
    ''' passed in. The width and height passed in is calculated
    ''' based on the screen resolution.
    ''' </summary>
    ''' <param name="theForm">Form object for which size 
    ''' should be set. </param>
    ''' <param name="width">Width of form to be set </param>
    ''' <param name="height">Height of form to be set</param>
    ''' <remarks> Call this method if Autoscale property 
    ''' of Form is set to None. </remarks>
    Public Shared Sub SetSize(ByVal theForm As Form, _
                                ByVal width As Integer, _
                                ByVal height As Integer)
        theForm.Size = New Size(width, height)
    End Sub


    ''' <summary>
    ''' The default font used for forms.
    ''' </summary>
    ''' <returns>A System.Drawing.Font object.</returns>
    Public Shared Function GetNormalFont() As Font
        ' Each call returns a new Font that the caller owns and should dispose. GdiCharSet 0
        ' is the ANSI character set.
        Return New Font("Microsoft Sans Serif", _
                        8.25!, FontStyle.Regular, _
                       GraphicsUnit.Point, CType(0, Byte))
    End Function


    ''' <summary>
    ''' The Title font is in all caps and is the recommended font to be used when the Dialog
    ''' is a 'transient' dialog.  A transient dialog is usually called from the container 
    ''' base form to perform a modal dialog box that only lasts a short amount of time. 
    ''' (e.g. Accept Levels and Revert Levels).  It should be a single word if possible and
    ''' in all caps.
    ''' </summary>
    ''' <returns>Font, used only with the dialog title </returns>
    Public Shared Function GetTitleFont() As Font
        ' 8.25 + 4 = 12.25 points.
        Using normal As Font = GetNormalFont()
            Return GetFont(normal, 4)
        End Using
    End Function

    ''' <summary>
    ''' The recommended font for lag/lead meters and to report current device settings
    ''' e.g. the Adaptive Technology Status screen
    ''' </summary>
    Public Shared Function GetMeterFont() As Font
        ' 8.25 + 1.5 = 9.75 points.
        Using normal As Font = GetNormalFont()
            Return GetFont(normal, 1.5F)
        End Using

    End Function

    ''' <summary>
    ''' This font is used by the guide to present a summary of the guide. (e.g. the Feeder Protection Guide)
    ''' </summary>
    Public Shared Function GetContainerFont() As Font

        Return GetHeadingFont()
    End Function

    ''' <summary>
    ''' This is the font used by the base Guide form to identify the current and 
    ''' completed screens in the upper left hand corner.  It also identifies tool, 
    ''' file, contact info etc.. in the dialog box in the front of the GuideStep object
    ''' </summary>
    Public Shared Function GetHeadingFont() As Font

        ' 8.25 + 2 = 10.25 points. GetContainerFont returns the same size.
        Using normal As Font = GetNormalFont()
            Return GetFont(normal, 2)
        End Using

    End Function

    ''' <summary>
    ''' Returns Font object with size of limitSize if size is 
    ''' greater than threshold else returns font with size 
    ''' incremented by additional amount
    ''' </summary>
    ''' <param name="font">Font to be checked for threshold</param>
    ''' <param name="thresholdSize">Threshold size</param>
    ''' <param name="limitSize">Limit size to be assigned if the font is larger than the threshold</param>
    ''' <param name="addSize">Size that must be added to normal font </param>
    ''' <returns>Font object </returns>
    ''' <remarks>Ex: To get font of size limit(i.e, 8) from 
    ''' normal Font(i.e,8.25)</remarks>
    Private Shared Function GetFont(ByVal font As Font, ByVal thresholdSize As Single, ByVal limitSize As Single, ByVal addSize As Single) As Font
        ' Size is in the font's own unit, while SizeInPoints is used for the addition. For the
        ' point-based normal font they agree, e.g. 8.25 against threshold 8 with limit 8 gives
        ' 8.
        If font.Size > thresholdSize Then
            Return New Font(font.FontFamily, limitSize)
        End If
        Return New Font(font.FontFamily, font.SizeInPoints + addSize)
    End Function

    ''' <summary>
    ''' Increment font size by the input amount (can be fractional).
    ''' </summary>
    ''' <remarks>Ex: To get font of microsoft sans serif of size limit(i.e, 10.25) 
    ''' from microsoft sans serif Font (i.e,8.25)</remarks>
    Private Shared Function GetFont(ByVal font As Font, ByVal addSize As Single) As Font

        ' The new font keeps only the family. Style and unit revert to regular and points.
        Return New Font(font.FontFamily, font.SizeInPoints + addSize)

    End Function

End Class
