''' <summary>
''' Interface definition for graphing 
''' For generic graphing utilities, this interface must be implemented by the class instance 
''' containing the data 
''' </summary>
''' <remarks></remarks>
Public Interface IGraphPoint
    ''' <summary>
    ''' Single coordinates keep about seven significant digits, so larger values are rounded.
    ''' </summary>
    Property X() As Single
    Property Y() As Single
End Interface
