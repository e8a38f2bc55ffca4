''' <summary>
''' Declares a class whose body here adds no fields, methods or base type.
''' </summary>
Class PssDualViewControl

End Class
