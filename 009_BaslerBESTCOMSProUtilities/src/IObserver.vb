''' <summary>
''' Notify receives an untyped context, so its contents are agreed between each subject and its
''' observers.
''' </summary>
Public Interface IObserver
    ''' <summary>
    ''' Unique ID for each observer. should be unique across the entire application
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ID() As String

    ''' <summary>
    ''' Method that is executed on a change
    ''' </summary>
    ''' <param name="context">
    ''' contextual information specific to the change
    ''' </param>
    ''' <remarks></remarks>
    Sub Notify(ByVal context As Object)

End Interface
