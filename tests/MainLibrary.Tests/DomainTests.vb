Imports Basler.BESTCOMSPro.MainLibrary

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The shell's commands as the device domain carries them out.</summary>
Public Class DomainTests

    ''' <summary>Save As asks the user, through the device's save dialog, for the file the settings go to.</summary>
    <Fact>
    Public Sub SaveAsWritesTheFileTheUserChooses()
        Dim app As New TestDomain(StandIn.SettingsFile)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        ChoosingFile(file, Sub() app.ProcessShellCommand(ShellCommands.Command.SaveFileAs))
        Assert.True(IO.File.Exists(file))
    End Sub
End Class
