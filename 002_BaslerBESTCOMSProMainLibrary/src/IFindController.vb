''' <summary>
''' Runs a find described by FindInfo against the given view.
''' </summary>
Public Interface IFindController
    Sub Find(view As BaseView, info As IFindInWindowApp.FindInfo)
End Interface
