''' <summary>   The IAttentionsController is implemented by the AttentionsController.dll in order to allow the
'''             contained events/attentions/auxilliary views to be hosted in a dockable child window. </summary> 
Public Interface IAttentionController
    ''' <summary>   Creates and shows an AttentionView for devices sent an alarm event. </summary> 
    ''' <returns>   Newly created dockable Auxiliary window object. </returns>
    Function Show(ByVal owner As Form, ByVal app As IApplication, ByVal doc As ccTool.App.IEventsDocument, ByVal caption As String) As Form
End Interface
