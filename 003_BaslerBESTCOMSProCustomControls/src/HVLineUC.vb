''' <summary>
''' Draws a horizontal or vertical line with the child control uiLine, whose size, anchoring, color
''' and border follow the properties. A horizontal line spans the control's width, is anchored left
''' and right, and uses LineSize as its height. A vertical line spans the height, is anchored top
''' and bottom, and uses LineSize as its width.
''' </summary>
Public Class HVLineUC

    Public Enum LineOrientation
        Horizontal
        Vertical
    End Enum

    Public Property LineSize As Integer
        Get
            Return _Size
        End Get
        Set(value As Integer)

            _Size = value

            ' Only the thickness changes here; the length and anchors are set when Orientation is
            ' assigned.
            If _orientation = LineOrientation.Horizontal Then

                uiLine.Height = value
            Else

                uiLine.Width = value
            End If

        End Set
    End Property

    Public Property Orientation() As LineOrientation
        Get
            Return _orientation
        End Get
        Set(value As LineOrientation)

            ' Sizes come from the control's current Width or Height, so a later resize is followed
            ' only through the anchors.
            If value = LineOrientation.Horizontal Then
                uiLine.Width = Width
                uiLine.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                uiLine.Height = LineSize
            Else
                uiLine.Height = Height
                uiLine.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom
                uiLine.Width = LineSize
            End If

            _orientation = value

        End Set
    End Property

    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(value As Color)
            _LineColor = value
            uiLine.BackColor = value

        End Set
    End Property

    <System.ComponentModel.Localizable(False)> _
<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <System.ComponentModel.Category("CustomProperties")> _
    <System.ComponentModel.Description("LineColor")> _
    Public Property LineBorder() As Boolean

        Get
            Return _LineBorder
        End Get
        Set(value As Boolean)
            _LineBorder = value

            If _LineBorder = False Then
                uiLine.BorderStyle = BorderStyle.None
            Else
                uiLine.BorderStyle = BorderStyle.FixedSingle
            End If

        End Set

    End Property

    ''' <summary>
    ''' The default thickness of 3 reaches uiLine only when LineSize or Orientation is set.
    ''' </summary>
    Private _Size As Integer = 3
    Private _orientation As LineOrientation = LineOrientation.Horizontal
    Private _LineColor As Color = Color.Black
    Private _LineBorder As Boolean
End Class
