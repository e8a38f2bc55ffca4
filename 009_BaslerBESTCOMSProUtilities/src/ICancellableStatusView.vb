''' <summary>
''' Special status view that can be cancelled by user.
''' </summary>
''' <remarks></remarks>
Public Interface ICancellableStatusView
    Inherits IStatusView

    ''' <summary>
    ''' Cancelled follows the standard sender and EventArgs signature of .NET events.
    ''' </summary>
    Event Cancelled(ByVal sender As Object, ByVal e As EventArgs)

    Property IsCancellable() As Boolean

End Interface
