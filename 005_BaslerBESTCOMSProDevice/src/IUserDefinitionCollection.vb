''' <summary>
''' Enumerable user definitions, plus formatting of a sequence of Short values.
''' </summary>
Public Interface IUserDefinitionCollection
    Inherits IEnumerable(Of IUserDefinition)

    Function ToString(defs As IEnumerable(Of Short)) As String

End Interface
