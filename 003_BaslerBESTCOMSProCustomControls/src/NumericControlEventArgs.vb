''' <summary>
''' A spin (increment) of a numeric control about to change its value; a handler may cancel it.
''' </summary>
Public Class SpinChangeValidatingEventArgs
    Inherits System.ComponentModel.CancelEventArgs

    Public Property OriginalValue As Double
    Public Property NewValue As Double
    ''' <summary>The signed step, as text.</summary>
    Public Property NumIncrement As String
End Class

''' <summary>
''' A value handed to a control's special conversion, from base (device) units to display units
''' when FromBaseUnits is set, else the other way.
''' </summary>
Public Class SpecialConversionEventArgs
    Inherits EventArgs

    Public Sub New(ByVal value As Double, ByVal fromBaseUnits As Boolean)
        Me.Value = value
        Me.FromBaseUnits = fromBaseUnits
    End Sub

    Public ReadOnly Property Value As Double
    Public ReadOnly Property FromBaseUnits As Boolean
End Class
