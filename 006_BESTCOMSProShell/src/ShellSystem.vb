''' <summary>
''' The shell's compatibility level. FindPlugins compares each plugin's IVersionCheck.ShellCCVersion
''' with Parts: equal is a Match, higher PluginNewer, lower PluginOlder.
''' </summary>
Friend NotInheritable Class ShellSystem

    Public Const Parts As Integer = 1

    Private Sub New()
    End Sub

End Class

''' <summary>
''' A method without parameters or result, as run through Control.Invoke.
''' </summary>
Friend Delegate Sub VoidAction()
