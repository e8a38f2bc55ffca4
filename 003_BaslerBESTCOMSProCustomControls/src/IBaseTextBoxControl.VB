''' <summary>
''' Interface specifying BaseTextBoxControl behavior.
''' </summary>
Friend Interface IBaseTextBoxControl

    ''' <summary>
    ''' Indicates if the control's data has changed since it was last updated
    ''' from the device or reset.
    ''' </summary>
    ReadOnly Property ControlDataDirty() As Boolean
    ''' <summary>
    ''' Gets the data the control should send to the device.
    ''' </summary>
    ReadOnly Property DataToSend() As String
    ''' <summary>
    ''' Controls whether the user can change the data in the control.
    ''' </summary>
    Property [ReadOnly]() As Boolean

    ''' <summary>
    ''' Resets the dirty flag, tying it to the current value of the control.
    ''' </summary>
    Sub ResetControlDataDirty()
    ''' <summary>
    ''' Restores the old data and resets the control data dirty flag.
    ''' </summary>
    Sub RestoreOldData()

End Interface
