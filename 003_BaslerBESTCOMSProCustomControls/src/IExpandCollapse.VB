Public Interface IExpandCollapse

    ''' <summary>
    '''  This method will set a control to the expanded view.
    '''  All controls need to be tied into this event.
    ''' </summary>
    Sub ShowControl()

    ''' <summary>
    '''  This method will set the control to the collapsed view.
    '''  All controls need to be tied into this event.
    ''' </summary>
    Sub HideControl()

End Interface
