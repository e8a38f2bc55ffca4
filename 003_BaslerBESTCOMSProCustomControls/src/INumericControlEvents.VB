''' <summary>
''' Interface for a NumericControl's events.
''' </summary>
Public Interface INumericControlEvents

    Event EnterKeyPressed(sender As Object, e As EventArgs)
    Event KeyDownError(sender As Object, e As EventArgs)
    Event SpinButtonChange(sender As Object, e As EventArgs)
    Event SpinChangeValidating(sender As Object, e As SpinChangeValidatingEventArgs)

    Sub OnSpinChangeValidating(e As SpinChangeValidatingEventArgs)

End Interface
