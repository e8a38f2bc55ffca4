''' <summary>
''' A view that raises a help event and supplies its header control.
''' </summary>
Friend Interface IPSSView
    Event EvtHelp()
    Function GetHeader() As Control
End Interface
