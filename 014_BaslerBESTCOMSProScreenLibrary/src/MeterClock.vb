Public Class MeterClock
    Inherits MainLibrary.BaseMeterView
    ''' <summary>
    ''' Raised on an Edit click. It carries no values.
    ''' </summary>
    Friend Event EditClock()

    Private _isReadOnly As Boolean = False

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
    End Sub

    Friend ReadOnly Property DateValue As Date
        Get
            Dim tempDate As New Date(2011, 1, 1)
            Date.TryParse(uiDate.Value, tempDate)
            Return tempDate
        End Get
    End Property

    ''' <summary>
    ''' A time-only string parses onto the current date, so only the time of day here is meaningful.
    ''' </summary>
    Friend ReadOnly Property TimeValue As Date
        Get
            Dim tempTime As New Date(2011, 1, 1, 0, 0, 0)
            Date.TryParse(uiTime.Value, tempTime)
            Return tempTime
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the value that disables the editing feature of this control.
    ''' </summary>
    ''' <value>Boolean value that determines if the control can be edited or not.</value>
    ''' <returns>Returns value for IsReadOnly.</returns>
    Friend Property IsReadOnly As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(value As Boolean)
            ' Disabling the button is the only thing that stops EditClock from being raised.
            _isReadOnly = value
            uiEdit.Enabled = Not _isReadOnly
        End Set
    End Property

    ''' <summary>
    ''' Both strings use the current culture. DateValue and TimeValue parse them back with that same
    ''' culture.
    ''' </summary>
    Friend Sub Bind(ByVal dateTimeValue As Date)
        uiDate.Value = dateTimeValue.ToShortDateString
        uiTime.Value = dateTimeValue.ToLongTimeString
    End Sub

    Private Sub uiEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiEdit.Click
        RaiseEvent EditClock()
    End Sub
End Class
