Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces

''' <summary>
''' The plugins the shell has started, keyed by the identifier each was given at Initialize (its
''' child form identifier). Enumerating the collection gives DictionaryEntry items (Key: the
''' identifier, Value: the plugin). ActivePluginIdentifier names the plugin whose child form was
''' activated last.
''' </summary>
Public Class ActivePluginCollection
    Inherits DictionaryBase

    Public Property ActivePluginIdentifier As String = String.Empty

    ''' <summary>
    ''' The plugin started under the identifier, or Nothing when there is none.
    ''' </summary>
    Default Public ReadOnly Property Item(identifier As String) As IDevicePlugin
        Get
            Return CType(Dictionary(identifier), IDevicePlugin)
        End Get
    End Property

    Public ReadOnly Property Items As ICollection
        Get
            Return Dictionary.Values
        End Get
    End Property

    Public Sub Add(identifier As String, plugin As IDevicePlugin)
        Dictionary.Add(identifier, plugin)
    End Sub

    Public Sub Remove(identifier As String)
        Dictionary.Remove(identifier)
    End Sub

    ''' <summary>
    ''' A new identifier, unlike any other (a GUID).
    ''' </summary>
    Public Function GenerateUniqueIdentifier() As String
        Return Guid.NewGuid().ToString()
    End Function

    ''' <summary>
    ''' The plugin of the child form activated last, or Nothing when it is no longer started.
    ''' </summary>
    Public Function GetActivePlugin() As IDevicePlugin
        Return Item(ActivePluginIdentifier)
    End Function

End Class
