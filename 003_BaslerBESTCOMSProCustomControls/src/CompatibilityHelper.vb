''' <summary>
''' Keeps a control that the device does not support (IsCompatible False) disabled, whatever
''' Enabled the program asks for, and gives it back the asked-for state once it is compatible
''' again. The control hands its enabled notifications here instead of to its base class; the
''' helper passes them on through the base handlers it was made with, and asks the control to
''' change its state through SetEnabled.
''' </summary>
Friend Class CompatibilityHelper

    Public Event SetEnabled(ByVal enabled As Boolean)

    Private ReadOnly _baseOnEnabledChanged As Action(Of EventArgs)
    Private ReadOnly _baseOnParentEnabledChanged As Action(Of EventArgs)
    Private _isCompatible As Boolean = True
    Private _wantedEnabled As Boolean = True
    Private _setting As Boolean

    Public Sub New(ByVal baseOnEnabledChanged As Action(Of EventArgs), ByVal baseOnParentEnabledChanged As Action(Of EventArgs))
        _baseOnEnabledChanged = baseOnEnabledChanged
        _baseOnParentEnabledChanged = baseOnParentEnabledChanged
    End Sub

    Public Property IsCompatible As Boolean
        Get
            Return _isCompatible
        End Get
        Set(ByVal value As Boolean)
            _isCompatible = value
            Apply()
        End Set
    End Property

    Public Sub OnEnabledChanged(ByVal e As EventArgs, ByVal enabled As Boolean)
        If Not _setting Then _wantedEnabled = enabled
        If enabled AndAlso Not _isCompatible Then
            Apply()
        Else
            _baseOnEnabledChanged(e)
        End If
    End Sub

    Public Sub OnParentEnabledChanged(ByVal e As EventArgs)
        If _isCompatible Then _baseOnParentEnabledChanged(e)
    End Sub

    Private Sub Apply()
        _setting = True
        Try
            RaiseEvent SetEnabled(_wantedEnabled AndAlso _isCompatible)
        Finally
            _setting = False
        End Try
    End Sub

End Class
