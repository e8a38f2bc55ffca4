''' <summary>
''' a graph point that shows values on hover
''' </summary>
''' <remarks></remarks>
Public Class ZGphPoint
    Implements IGraphPoint

    '----------------------------------------------------------------------
    ' private
    '----------------------------------------------------------------------
    Private _X As Single
    ''' <summary>
    ''' These backing fields default to zero, and are always set by a constructor.
    ''' </summary>
    Private _Y As Single
    ''' <summary>
    ''' Nothing until a caller assigns it, because no constructor takes a label.
    ''' </summary>
    Private _Label As String

    '----------------------------------------------------------------------
    ' constructor
    '----------------------------------------------------------------------
    Public Sub New(ByVal x As Single, ByVal y As Single)
        Me.X = x
        Me.Y = y
    End Sub

    ''' <summary>
    ''' Doubles are narrowed to Single, so for example 0.1 is stored as the nearest Single rather
    ''' than the exact double.
    ''' </summary>
    Public Sub New(ByVal x As Double, ByVal y As Double)
        Me.X = CSng(x)
        Me.Y = CSng(y)
    End Sub

    ''' <summary>
    ''' Integers widen implicitly to Single. Beyond 16777216 they lose exactness, so 16777217 is
    ''' stored as 16777216.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer)
        Me.X = x
        Me.Y = y
    End Sub
    '----------------------------------------------------------------------
    ' properties (public)
    '----------------------------------------------------------------------

    Public Property X() As Single Implements IGraphPoint.X
        Get
            Return _X
        End Get
        Set(ByVal value As Single)
            _X = value
        End Set
    End Property

    Public Property Y() As Single Implements IGraphPoint.Y
        Get
            Return _Y
        End Get
        Set(ByVal value As Single)
            _Y = value
        End Set
    End Property


    ''' <summary>
    ''' Label is not part of IGraphPoint, so code that sees points only through that interface
    ''' cannot read it.
    ''' </summary>
    Public Property Label() As String
        Get
            Return _Label
        End Get
        Set(ByVal value As String)
            _Label = value
        End Set
    End Property


    '----------------------------------------------------------------------
    ' functions (public)
    '----------------------------------------------------------------------

    Public Function Copy() As ZGphPoint
        ' Copy builds a new point with the same coordinates and label, so later changes to either
        ' point's X or Y do not affect the other.
        Return New ZGphPoint(X, Y) With {.Label = Me.Label}
    End Function

End Class
