''' <summary>
''' Base event arguments that can be marked as handled.
''' </summary>
Public Class CustomEventArguments
  Inherits EventArgs

#Region " Variables "

  Private _handled As Boolean

#End Region

#Region " Constructors "

  Public Sub New()
    ' A new instance starts unhandled. Handlers set Handled to report that they consumed the
    ' event.
    _handled = False
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' True when the event has been handled.
  ''' </summary>
  Public Property Handled() As Boolean
    Get
      Return _handled
    End Get
    Set(value As Boolean)
      _handled = value
    End Set
  End Property

#End Region

End Class
