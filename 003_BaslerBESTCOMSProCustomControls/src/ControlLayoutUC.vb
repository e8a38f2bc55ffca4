Imports Basler.TracerX

''' <summary>
''' Lays out child controls in uiFlow. Only the first DisplayCount controls in the list are shown,
''' and nothing is laid out until Render is called once.
''' </summary>
Public Class ControlLayoutUC

    Private _ctrls As New List(Of System.Windows.Forms.Control)

    Private _SBWidth As Integer = 30
    Private _ignoreRender As Boolean = False
    Private _initialized As Boolean

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.CustomControls.ControlLayoutUC")

    Public Property ControlHeight() As Integer = 100
    Public Property LayoutType() As EnumLayoutType = EnumLayoutType.Stack
    Public Property DisplayCount() As Integer = 1


    ''' <summary>
    ''' Controls stay hidden until the next Render decides which ones to show.
    ''' </summary>
    Public Sub AddControl(ctrl As System.Windows.Forms.Control)
        _ctrls.Add(ctrl)
        ctrl.Visible = False
        uiFlow.Controls.Add(ctrl)
    End Sub

    ''' <summary>
    ''' Only the list is emptied; the controls stay in uiFlow and keep their visibility.
    ''' </summary>
    Public Sub ClearControls()
        _ctrls.Clear()
    End Sub

    Public Function GetAllControls() As List(Of Windows.Forms.Control)
        ' Returns the list itself, so changes by the caller change what Render lays out.
        Return _ctrls
    End Function

    ''' <summary>Return the visible controls from here.</summary>
    ''' <remarks></remarks>
    Public Function GetVisibleControls() As List(Of Windows.Forms.Control)
        Dim vis As New List(Of Windows.Forms.Control)

        For Each c In _ctrls
            ' The rendering process sets the visible property.
            ' This assures that the correct controls are vidible.
            If c.Parent Is uiFlow AndAlso c.Visible Then
                vis.Add(c)
            End If
        Next


        Return vis
    End Function

    Enum EnumLayoutType
        Stack
        Tile2
        Tile3
        Mix
        OnePerRow = Stack
        Display2Cols = Tile2
    End Enum

    Public Sub Render()
        Render(False)
    End Sub

    ''' <summary>Shows the controls.</summary>
    ''' <remarks></remarks>
    Private Sub Render(resizeEvent As Boolean)

        ' Check if the event is resize. When initializing reszie always gets fired, this doen not.
        If resizeEvent And Not _initialized Then
            Return
        End If

        ' Once set, Resize events re-render; before this they are ignored.
        _initialized = True

        ' Keeps the Resize handler from starting a nested Render while the flow height changes.
        _ignoreRender = True

        ' Loop all controls so that all are invisible to start.
        For c As Integer = 0 To _ctrls.Count - 1
            ' The DisplayCount property tells how many controls to show at once,
            ' even if the controls in the array is greater.
            _ctrls(c).Visible = c < DisplayCount
        Next

        uiFlow.Height = CalculateFlowHeight()
        uiFlow.Refresh()

        _ignoreRender = False

        BuildScreen()
    End Sub

    ''' <summary>Calculate the flow height from the layout settings.</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalculateFlowHeight() As Integer
        ' If there are no controls added yet, keep the current height.
        If _ctrls.Count = 0 Then
            Return uiFlow.Height
        Else
            Dim displayHeight As Integer = 0
            ' Loop all the controls to get the grand total.
            Dim count As Integer = 0
            For Each ctrl In _ctrls


                ' Add up all the individual controls. If containers have been added, 
                ' have to give them there maxium height
                ' Take in to account the margins
                Dim ctlMargin As Integer = GetCtrlHeightMargins(ctrl)

                ' Adds one row height per row. With ControlHeight 100, top and bottom margins of 3
                ' and 5 shown controls, Stack gives 5 * 106 = 530, Tile2 rows start at 0, 2, 4 for
                ' 318, and Mix rows start at 0, 1, 3, 4 for 424. Each row uses the margins of its
                ' first control.
                Select Case LayoutType

                    Case EnumLayoutType.Stack
                        displayHeight += ControlHeight + ctlMargin

                    Case EnumLayoutType.Tile2
                        If count Mod 2 = 0 Then
                            displayHeight += ControlHeight + ctlMargin
                        End If
                    Case EnumLayoutType.Tile3
                        If count Mod 3 = 0 Then
                            displayHeight += ControlHeight + ctlMargin
                        End If
                    Case EnumLayoutType.Mix
                        If count Mod 3 = 0 Then
                            displayHeight += ControlHeight + ctlMargin
                        End If
                        If count Mod 3 = 1 Then
                            displayHeight += ControlHeight + ctlMargin
                        End If
                End Select


                count += 1
                ' Stops at DisplayCount, matching the controls Render left visible when
                ' DisplayCount is one or more.
                If count = DisplayCount Then
                    Exit For
                End If
            Next

            Return displayHeight
        End If

    End Function


    ''' <summary>After the screen is calculated and rendered, take care of the build logic based on the layout; Stack, 2 count or 3 count.</summary>
    ''' <remarks></remarks>
    Private Sub BuildScreen()

        Try
            _ignoreRender = True
            uiFlow.SuspendLayout()


            ' Keep track of the number of controls displayed.
            Dim controlindex As Integer = 0

            ' Go through each control Render shows and set its breaks
            For Each ctrl In _ctrls.Take(DisplayCount)

                ' Clears any break left from an earlier layout type before setting it again.
                uiFlow.SetFlowBreak(ctrl, False)
                ctrl.Height = ControlHeight

                Dim ctlMargins As Integer = GetCtrlWidthMargins(ctrl)

                Select Case LayoutType

                    Case EnumLayoutType.Stack
                        ctrl.Width = LayoutWidth(1) - ctlMargins
                        ' A flow break ends the row after this control.
                        uiFlow.SetFlowBreak(ctrl, True)

                    Case EnumLayoutType.Tile2
                        ctrl.Width = LayoutWidth(2) - ctlMargins
                        If controlindex Mod 2 = 1 Then
                            uiFlow.SetFlowBreak(ctrl, True)
                        End If

                    Case EnumLayoutType.Tile3
                        ctrl.Width = LayoutWidth(3) - ctlMargins
                        If controlindex Mod 3 = 2 Then
                            uiFlow.SetFlowBreak(ctrl, True)
                        End If

                    ' Mix repeats a pattern of three: one full-width row, then a row of two
                    ' half-width controls.
                    Case EnumLayoutType.Mix
                        If controlindex Mod 3 = 0 Then
                            uiFlow.SetFlowBreak(ctrl, True)
                            ctrl.Width = LayoutWidth(1) - ctlMargins
                        ElseIf controlindex Mod 3 = 1 Then
                            ctrl.Width = LayoutWidth(2) - ctlMargins
                        ElseIf controlindex Mod 3 = 2 Then
                            uiFlow.SetFlowBreak(ctrl, True)
                            ctrl.Width = LayoutWidth(2) - ctlMargins
                        End If
                End Select

                controlindex += 1

                ' Update the screen with only the count to display
                If controlindex = DisplayCount Then
                    Exit For
                End If
            Next

            uiFlow.ResumeLayout()
            _ignoreRender = False

        Catch ex As Exception
            ' Errors are logged, not rethrown; Finally still clears _ignoreRender so later resizes
            ' can render.
            log.Error(ex)
        Finally
            _ignoreRender = False
        End Try

    End Sub

    ''' <summary>Calculate the width.</summary>
    ''' <param name="divide">How many to divide by</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LayoutWidth(divide As Integer) As Integer


        ' Subtract three per default, have to adjust this a little because some of the controls would sometimes just not show
        ' Leave it like this for now
        Dim WidthBuffer As Integer = 3
        ' Width 603 with no padding gives 600, so Tile2 controls get 300 minus their margins. CInt
        ' rounds halves to even, so 301.5 becomes 302.
        Dim dispWidth As Integer = (uiFlow.Width - WidthBuffer) - (uiFlow.Padding.Left + uiFlow.Padding.Right)

        Return CInt(dispWidth / divide)

    End Function

    ''' <summary>Get the control's left and right margins.</summary>
    ''' <param name="ctrl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCtrlWidthMargins(ctrl As System.Windows.Forms.Control) As Integer
        Return ctrl.Margin.Left + ctrl.Margin.Right
    End Function

    Private Function GetCtrlHeightMargins(ctrl As System.Windows.Forms.Control) As Integer
        Return ctrl.Margin.Top + ctrl.Margin.Bottom
    End Function

    ''' <summary>Called after the initialize has been called.</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetLayoutHeight() As Integer
        Return uiFlow.Height
    End Function


    Private Sub ControlLayoutUC_Resize(sender As Object, e As EventArgs) Handles Me.Resize


        ' Only resizes after the first Render re-render; an empty list leaves the layout alone.
        If _initialized AndAlso Not _ignoreRender Then

            If _ctrls.Count = 0 Then
                Return
            End If

            Render(True)
        End If

    End Sub
End Class
