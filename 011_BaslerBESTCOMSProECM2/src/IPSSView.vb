''' <summary>
''' View contract giving a header control, a refresh call and a help event.
''' </summary>
Friend Interface IPSSView

    Event EvtHelp()
    Function GetHeader() As System.Windows.Forms.Control
    Sub UpdateView()
End Interface
