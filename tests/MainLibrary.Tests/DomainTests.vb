Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The shell's commands as the device domain carries them out.</summary>
Public Class DomainTests

    ''' <summary>Save As asks the user, through the device's save dialog, for the file the settings go to.</summary>
    <Fact>
    Public Sub SaveAsWritesTheFileTheUserChooses()
        Dim app As New TestDomain(StandIn.SettingsFile)
        Dim setpoint As IBlockIO = app.BlockList(ConfigType.File).GetBlock("AVR").FindInput("SETPOINT")
        setpoint.UpdateAssignment(New Assignment("77", setpoint.DataType, NumberBaseType.Decimal), ConfigType.File)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        ChoosingFile(file, Sub() app.ProcessShellCommand(ShellCommands.Command.SaveFileAs))
        Dim reopened As New TestDomain(file)
        Assert.Equal("77", reopened.BlockList(ConfigType.File).GetBlock("AVR").FindInput("SETPOINT").get_Assignment(ConfigType.File).StringValue)
    End Sub
End Class
