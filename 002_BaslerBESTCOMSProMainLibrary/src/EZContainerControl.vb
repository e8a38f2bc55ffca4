' Holds layout settings for a container of child controls, reads them from a list of
' DXContainerProperty entries, and applies them once loading ends. SetProperties only stores
' strings in the prop_ fields, and nothing touches the UI until InitComplete. InitComplete then
' applies container padding, child margins, the control's own size, and finally equal child
' widths, in that order. Subclasses supply the actual children by overriding GetControls and
' AddControl, and the base versions hold none, so the child steps do nothing here. Every setting
' is kept as a string, and an empty string means not set.
Imports System.Collections.Generic
Imports System.Windows.Forms

Public Class EZContainerControl
    Inherits UserControl
    Implements IEZContainerControl

    ''' <summary>
    ''' The settings below stay empty until SetProperties fills them, and IsPropDefined treats empty
    ''' as not set.
    ''' </summary>
    Protected Property prop_caption As String = String.Empty

    Protected Property prop_captionvisible As String = String.Empty

    Protected Property prop_width As String = String.Empty

    Protected Property prop_height As String = String.Empty

    ''' <summary>
    ''' For GroupBox Control, apply margin to GroupBox UI element.
    ''' </summary>
    Public Property prop_containermargin As String = String.Empty

    ''' <summary>
    ''' For GroupBox Control, apply padding to GroupBox UI element.
    ''' </summary>
    Public Property prop_containerpadding As String = String.Empty

    ''' <summary>
    ''' Apply margin to all child controls in this container.
    ''' </summary>
    Public Property prop_controlmargin As String = String.Empty

    Private Property prop_resizeallcontrolstomaxwidth As String = String.Empty

    Public Overridable Sub InitBegin() Implements IEZContainerControl.InitBegin
    End Sub

    ''' <summary>
    ''' Must run after SetProperties and after the children are added, because each step reads the
    ''' stored strings and the list from GetControls.
    ''' </summary>
    Public Overridable Sub InitComplete() Implements IEZContainerControl.InitComplete
        ApplyContainerPadding()
        ApplyControlPadding()
        ApplyWidthHeightProperties()
        ApplyResizeAllControlsMaxWidth()
    End Sub

    Public Overridable Sub SetProperties(properties As System.Collections.Generic.List(Of DXContainerProperty)) Implements IEZContainerControl.SetProperties
        ' Entries are applied in list order, so a later entry of the same type overwrites an
        ' earlier one, and types not handled here are ignored.
        For Each prop In properties
            Select Case CType(prop.PropertyType, DXContainerPropertyEnum)
                Case DXContainerPropertyEnum.Caption
                    prop_caption = prop.Value

                Case DXContainerPropertyEnum.CaptionVisible
                    prop_captionvisible = prop.Value

                Case DXContainerPropertyEnum.Width
                    prop_width = DXContainerProperty.GetWidth(prop.Value)

                Case DXContainerPropertyEnum.Height
                    prop_height = prop.Value

                Case DXContainerPropertyEnum.WidthHeight
                    ' A value without a comma is ignored. "300,200" gives width "300" and height
                    ' "200", and any parts past the second are dropped. Unlike the Width case,
                    ' this width is stored without passing through GetWidth.
                    If prop.Value.Contains(",") Then
                        Dim parts = Split(prop.Value, ",")
                        prop_width = parts(0)
                        prop_height = parts(1)
                    End If

                Case DXContainerPropertyEnum.ContainerPadding
                    prop_containerpadding = prop.Value

                Case DXContainerPropertyEnum.ContainerMargin
                    prop_containermargin = prop.Value

                Case DXContainerPropertyEnum.ResizeAllControlsToMaxWidth
                    prop_resizeallcontrolstomaxwidth = prop.Value

            End Select
        Next
    End Sub

    Public Overridable Sub AddControl(ctrl As System.Windows.Forms.Control) Implements IEZContainerControl.AddControl

    End Sub

    ''' <summary>
    ''' Subclasses return their real children, and the caller gets a new list on each call.
    ''' </summary>
    Public Overridable Function GetControls() As System.Collections.Generic.List(Of System.Windows.Forms.Control)
        Return New List(Of Control) ' Empty
    End Function

    ''' <summary>
    ''' Under VB string comparison Nothing equals String.Empty, so a Nothing value also counts as
    ''' undefined.
    ''' </summary>
    Public Function IsPropDefined(val As String) As Boolean
        If val <> String.Empty Then
            Return True
        Else
            Return False
        End If
    End Function

    Protected Function ControlCollectionToList(cc As Control.ControlCollection) As List(Of Control)
        Dim lst As New List(Of Control)
        For Each ctrl As Control In cc
            lst.Add(ctrl)
        Next

        Return lst
    End Function

    ''' <summary>
    ''' Accepts either one number for all sides or four comma-separated numbers, and any other input
    ''' returns an unchanged copy of target.
    ''' </summary>
    Protected Function ApplyPadding(padstr As String, target As Padding) As Padding
        Dim newpad As New Padding(target.Left, target.Top, target.Right, target.Bottom)
        Try
            If String.IsNullOrEmpty(padstr) Then
                Return newpad
            End If

            ' Padding's constructor takes left, top, right, bottom, so the four parts land on
            ' those sides in the order given. A negative part leaves its side at 0 rather than at
            ' target's value, so "5,10,-1,2" gives 5, 10, 0, 2. Fewer than four parts, or a part
            ' that is not an integer, throws. The exception is caught and the copy of target is
            ' returned.
            If padstr.Contains(",") Then
                Dim parts = Split(padstr, ",")
                Dim t As Integer
                Dim r As Integer
                Dim b As Integer
                Dim l As Integer
                If CType(parts(0), Integer) >= 0 Then
                    t = CType(parts(0), Integer)
                End If
                If CType(parts(1), Integer) >= 0 Then
                    r = CType(parts(1), Integer)
                End If
                If CType(parts(2), Integer) >= 0 Then
                    b = CType(parts(2), Integer)
                End If
                If CType(parts(3), Integer) >= 0 Then
                    l = CType(parts(3), Integer)
                End If

                newpad = New Padding(t, r, b, l)
                Return newpad
            ElseIf IsNumeric(padstr) Then
                newpad = New Padding(CType(padstr, Integer))
                Return newpad
            End If
        Catch ex As Exception

        End Try

        Return newpad
    End Function

    Protected Overridable Sub ApplyContainerPadding()
        Padding = ApplyPadding(prop_containerpadding, Padding)
        Margin = ApplyPadding(prop_containermargin, Margin)
    End Sub

    Protected Overridable Sub ApplyControlPadding()
        For Each ctrl As Control In GetControls()
            ctrl.Margin = ApplyPadding(prop_controlmargin, ctrl.Margin)
        Next
    End Sub

    Protected Overridable Sub ApplyResizeAllControlsMaxWidth()
        ' Without the resize property, or with no children, no width is changed.
        If Not IsPropDefined(prop_resizeallcontrolstomaxwidth) Then
            Return
        End If
        ' Starts below any real width, so the first child sets the maximum.
        Dim MaxWidth As Integer = -1
        For Each ctrl As Control In GetControls()
            If ctrl.Width > MaxWidth Then
                MaxWidth = ctrl.Width
            End If
        Next

        ' Every child gets the widest child's width, so widths 80, 120 and 95 all become 120.
        For Each ctrl As Control In GetControls()
            ctrl.Width = MaxWidth
        Next
    End Sub

    Protected Sub SetWidthHeight(ByVal width As String, ByVal height As String)
        ' AutoSize is turned off so the explicit size is kept. The string arguments are converted
        ' to Integer implicitly, and a non-numeric value throws here without being caught.
        AutoSize = False
        Me.Width = width
        Me.Height = height
        Me.Refresh()
    End Sub

    Protected Sub SetWidth(ByVal width As String)
        ' The height is read before AutoSize changes and then written back, so only the width
        ' changes.
        Dim height As Integer = Me.Height
        AutoSize = False
        Me.Width = width
        Me.Height = height
        Me.Refresh()
    End Sub

    Protected Sub SetHeight(ByVal height As String)
        ' The width is read before AutoSize changes and then written back, so only the height
        ' changes.
        Dim width As Integer = Me.Width
        AutoSize = False
        Me.Width = width
        Me.Height = height
        Me.Refresh()
    End Sub

    Protected Sub ApplyWidthHeightProperties()
        ' When both values are set, they are applied in a single call. Otherwise only the defined
        ' one changes, and the other dimension keeps its current value.
        If IsPropDefined(prop_width) And IsPropDefined(prop_height) Then
            SetWidthHeight(prop_width, prop_height)
        Else
            If IsPropDefined(prop_width) Then
                SetWidth(prop_width)
            End If
            If IsPropDefined(prop_height) Then
                SetHeight(prop_height)
            End If
        End If
    End Sub
End Class
