''' <summary>
''' A user control that shows one colored LED by making a single oval shape visible among the shapes
''' held in its shape containers. DisplayLED hides every oval, then shows the one whose name is a
''' scheme-dependent prefix plus the given color, and falls back to the gray default when no oval
''' matches. Each display method first checks InvokeRequired and re-invokes itself on the control's
''' UI thread when called from another thread. On load every oval is hidden and moved to the origin,
''' so they all overlap and only visibility decides which color is seen.
''' </summary>
Public Class LEDUC

    ''' <summary>
    ''' Starts as Bright, so until the property is set, names are built with the "uiLEDBright"
    ''' prefix.
    ''' </summary>
    Private _ledcolorScheme As EnumColorScheme = EnumColorScheme.Bright
    Private Delegate Sub DisplayLEDDelegate(ByVal clr As String)
    Public Enum EnumColorScheme
        Normal = 0
        Bright = 1
    End Enum

    Public Property LEDColorScheme() As EnumColorScheme
        Set(ByVal clrScheme As EnumColorScheme)
            _ledcolorScheme = clrScheme
            ' Changing the scheme resets the display to the gray default, so any color shown
            ' before is dropped.
            DisplayDefaultLED()
        End Set
        Get
            Return _ledcolorScheme
        End Get
    End Property

    Public Sub DisplayDefaultLED()
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf DisplayDefaultLED))
            Exit Sub
        End If
        HideAllLEDs()
        If (_ledcolorScheme = EnumColorScheme.Normal) Then
            Me.uiLedGray.Visible = True
        Else

            Me.uiLEDBrightGray.Visible = True
        End If
    End Sub

    Public Sub DisplayLED(ByVal clr As String)
        If (Me.InvokeRequired) Then
            Me.Invoke(New DisplayLEDDelegate(AddressOf DisplayLED), clr)
            Exit Sub
        End If
        HideAllLEDs()
        Dim displayed As Boolean = False
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is PowerPacks.ShapeContainer Then
                For Each p In CType(ctrl, PowerPacks.ShapeContainer).Shapes
                    ' Names are compared case-insensitively, so "red" under Bright matches
                    ' "uiLEDBrightRed". Exit For leaves only the inner shape loop, so later
                    ' containers are still scanned.
                    If TypeOf p Is PowerPacks.OvalShape AndAlso CType(p, PowerPacks.OvalShape).Name.ToUpper() = GetControlName(clr).ToUpper() Then
                        CType(p, PowerPacks.OvalShape).Visible = True
                        CType(p, PowerPacks.OvalShape).Refresh()
                        displayed = True
                        Exit For
                    End If
                Next
            End If
        Next

        ' An unknown or empty color leaves every oval hidden after HideAllLEDs, so the gray LED is
        ' shown instead.
        If (displayed = False) Then DisplayDefaultLED()
        Me.Refresh()
    End Sub

    Public Function GetControlName(ByVal clr As String) As String
        Dim strName As String
        ' For "Green" this gives "uiLEDBrightGreen" under Bright and "uiLEDGreen" under Normal.
        If LEDColorScheme = EnumColorScheme.Bright Then
            strName = "uiLEDBright" & clr
        Else
            strName = "uiLED" & clr
        End If
        Return strName
    End Function

    Private Sub MoveAllLEDSToInitPosition()
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf MoveAllLEDSToInitPosition))
            Exit Sub
        End If
        Dim ctrl
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is PowerPacks.ShapeContainer Then
                For Each p In CType(ctrl, PowerPacks.ShapeContainer).Shapes
                    If TypeOf p Is PowerPacks.OvalShape Then
                        ' All ovals share the point (0, 0) within their container.
                        CType(p, PowerPacks.OvalShape).Location = New Point(0, 0)
                    End If
                Next
            End If
        Next

    End Sub

    Private Sub HideAllLEDs()
        If (Me.InvokeRequired) Then
            Me.Invoke(New MethodInvoker(AddressOf HideAllLEDs))
            Exit Sub
        End If
        Dim ctrl
        For Each ctrl In Me.Controls
            If TypeOf ctrl Is PowerPacks.ShapeContainer Then
                For Each p In CType(ctrl, PowerPacks.ShapeContainer).Shapes
                    If TypeOf p Is PowerPacks.OvalShape Then
                        CType(p, PowerPacks.OvalShape).Visible = False
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub LEDUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        HideAllLEDs()
        MoveAllLEDSToInitPosition()
    End Sub
End Class
