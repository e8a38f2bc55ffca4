Imports System.Drawing
Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' A device loaded by its load tables task from device memory laid out here (big-endian, as the
''' controller holds it), and its settings file written by SaveConfigFile and read back.
''' </summary>
Public Class DeviceTests

    ''' <summary>The 17 tables a table of tables must name.</summary>
    Private Shared ReadOnly RequiredTables As String() = {"BLOCK INDEX", "PRODUCT INFO", "ACT RAM", "EXE RAM", "MLB RAM", "ACT FL", "EXE FL", "MLB FL",
                                                         "DWG AREA RAM", "DWG AREA FL", "RESOLVE CTRL", "RAM FL CTRL", "MAIN STATES", "STATE CTRL",
                                                         "FILENAME RAM", "FILENAME FL", "TASKEXE TIME"}

    ''' <summary>
    ''' Block 258 "SOURCE" with output 1, block 3 "GATE" with input 1 and output 1; in RAM, GATE's
    ''' input is assigned to SOURCE's output and GATE runs with strategy &amp;H8000.
    ''' </summary>
    Private Shared Function LayOutMemory(tableNames As String()) As MemoryConnection
        Dim m As New MemoryConnection()
        Dim spans As New Dictionary(Of String, Integer()) From {
            {"PRODUCT INFO", {&H400, 40}}, {"BLOCK INDEX", {&H500, 12}}, {"ACT RAM", {&H600, 64}}, {"ACT FL", {&H680, 64}},
            {"EXE RAM", {&H700, 32}}, {"DWG AREA RAM", {&H800, 256}}, {"DWG AREA FL", {&H900, 256}},
            {"FILENAME RAM", {&HA00, 16}}, {"FILENAME FL", {&HA10, 16}}}
        Dim records As New List(Of String) From {"TABLES"}
        records.AddRange(tableNames)
        records.Add("TABLES END")
        For i As Integer = 0 To records.Count - 1
            Dim span As Integer() = Nothing
            If Not spans.TryGetValue(records(i), span) Then span = {&HB00, 0}
            m.Text(&H100 + 20 * i, records(i))
            m.UInt32(&H100 + 20 * i + 12, span(0))
            m.UInt32(&H100 + 20 * i + 16, span(0) + span(1))
        Next
        m.TableOfTablesSpan = {&H100, 20 * records.Count}

        m.Text(&H400, "ECM2")
        m.Bytes(&H406, 3, 4, 20, 24)           ' version date 2024-03-04
        m.Bytes(&H40C, 3, 4, 20, 24)
        m.Bytes(&H410, 12)                     ' port names are 12 characters

        m.UInt16(&H500, 258) : m.UInt32(&H502, &H1000)
        m.UInt16(&H506, 3) : m.UInt32(&H508, &H1100)
        LayOutBlock(m, &H1000, "SOURCE", 258, {}, {"SOURCE_OUT"})
        LayOutBlock(m, &H1100, "GATE", 3, {"GATE_IN"}, {"GATE_OUT"})

        m.UInt16(&H600, 3) : m.UInt16(&H602, 1) : m.UInt16(&H604, 258) : m.UInt32(&H606, 1)
        m.Text(&H60A, "AB")
        m.UInt16(&H700, 3) : m.UInt16(&H702, &H8000)
        m.UInt32(&H800, 800) : m.UInt32(&H804, 600)
        Return m
    End Function

    Private Shared Sub LayOutBlock(m As MemoryConnection, address As Integer, name As String, number As Integer, inputs As String(), outputs As String())
        m.Text(address, name)
        m.UInt16(address + &HC, number)
        m.Bytes(address + &HE, 1, 0, 5, 6, 24)  ' version 1.0 of 2024-05-06
        m.Bytes(address + &H20, inputs.Length, 0, outputs.Length)
        Dim port As Integer = address + &H2A
        For Each names As String() In {inputs, outputs}
            For i As Integer = 0 To names.Length - 1
                m.Text(port, names(i))
                m.Bytes(port + 12, i + 1, 2)
                m.UInt32(port + 14, &H2000 + port)
                port += 18
            Next
        Next
    End Sub

    ''' <summary>
    ''' Runs the device's load tables task and returns the device and, once the first state has
    ''' arrived, the states its Complete event gave.
    ''' </summary>
    Private Shared Function Load(connection As MemoryConnection, ByRef states As List(Of LoaderState)) As BaslerDevice
        Dim device As New BaslerDevice With {.Connection = connection}
        Dim reported As New List(Of LoaderState)
        Dim done As New Threading.ManualResetEventSlim()
        Using task As ILoadTablesTask = device.GetLoadTablesTask(Nothing)
            AddHandler task.Complete, Sub(sender, state)
                                          SyncLock reported
                                              reported.Add(state)
                                          End SyncLock
                                          done.Set()
                                      End Sub
            task.Start()
            ' A failed step reports Err from a continuation that may end after Start returns.
            Assert.True(done.Wait(TimeSpan.FromSeconds(20)))
        End Using
        SyncLock reported
            states = reported.ToList()
        End SyncLock
        Return device
    End Function

    <Fact>
    Public Sub LoadTablesTaskReadsBlocksAndRamConfigurationFromTheDevice()
        Dim states As List(Of LoaderState) = Nothing
        Using device As BaslerDevice = Load(LayOutMemory(RequiredTables), states)
            Assert.Equal("Complete", String.Join(",", states))
            Assert.Equal("ECM2", device.ProductInfo.ControllerType)
            Assert.Equal(2, device.BlockList.Count())
            ' 258 is stored as the bytes 01 02.
            Assert.Equal(258S, device.GetBlock("SOURCE").BlockNumber)

            Dim gate As IBlock = device.GetBlock(3)
            Assert.Equal("GATE", gate.BlockName)
            Assert.True(gate.IsAssigned(ConfigType.RAM))
            Assert.Equal(&H8000US, gate.ExecutionStrategy(ConfigType.RAM))
            Dim input As IBlockInput = gate.BlockInputs.GetPort(1)
            Assert.Equal("GATE_IN", input.PortName)
            Assert.Equal({"258", "1", "SOURCE_OUT"}, {CStr(input(ConfigType.RAM).BlockNumber), CStr(input(ConfigType.RAM).PortNumber), input(ConfigType.RAM).PortName})
        End Using
    End Sub

    ''' <summary>An application configuration table whose records fill it to its end (no room for the empty record that ends it) is read to its last record.</summary>
    <Fact>
    Public Sub ApplicationConfigurationTableFilledToItsEndIsRead()
        Dim memory As MemoryConnection = LayOutMemory(RequiredTables)
        memory.UInt32(&H100 + 20 * 3 + 16, &H600 + 14)   ' ACT RAM (the fourth record) holds GATE's record only
        Dim states As List(Of LoaderState) = Nothing
        Dim loading As Task(Of BaslerDevice) = Task.Run(Function() Load(memory, states))
        Assert.True(loading.Wait(TimeSpan.FromSeconds(20)), "the load did not end")
        Using device As BaslerDevice = loading.Result
            Assert.Equal("Complete", String.Join(",", states))
            Assert.Equal(258, device.GetBlock(3).BlockInputs.GetPort(1)(ConfigType.RAM).BlockNumber)
        End Using
    End Sub

    ''' <summary>
    ''' Tables whose length is not a whole number of records (here 4 bytes after the last record of
    ''' ACT RAM and of EXE RAM) are read to their last whole record.
    ''' </summary>
    <Fact>
    Public Sub TablesWithAShortTailAfterTheirLastRecordAreRead()
        Dim memory As MemoryConnection = LayOutMemory(RequiredTables)
        memory.UInt32(&H100 + 20 * 3 + 16, &H600 + 14 + 4)   ' ACT RAM (the fourth record): GATE's record and 4 bytes
        memory.UInt32(&H100 + 20 * 4 + 16, &H700 + 8 + 4)    ' EXE RAM (the fifth record): GATE's record and 4 bytes
        Dim states As List(Of LoaderState) = Nothing
        Dim loading As Task(Of BaslerDevice) = Task.Run(Function() Load(memory, states))
        Assert.True(loading.Wait(TimeSpan.FromSeconds(20)), "the load did not end")
        Using device As BaslerDevice = loading.Result
            Assert.Equal("Complete", String.Join(",", states))
            Assert.Equal(258, device.GetBlock(3).BlockInputs.GetPort(1)(ConfigType.RAM).BlockNumber)
            Assert.Equal(&H8000US, device.GetBlock(3).ExecutionStrategy(ConfigType.RAM))
        End Using
    End Sub

    ''' <summary>A drawing area padded with &amp;HFF to its end is read.</summary>
    <Fact>
    Public Sub DrawingAreaPaddedToItsEndIsRead()
        Dim memory As MemoryConnection = LayOutMemory(RequiredTables)
        memory.Bytes(&H808, Enumerable.Repeat(&HFF, 256 - 8).ToArray())
        Dim states As List(Of LoaderState) = Nothing
        Dim loading As Task(Of BaslerDevice) = Task.Run(Function() Load(memory, states))
        Assert.True(loading.Wait(TimeSpan.FromSeconds(20)), "the load did not end")
        Using device As BaslerDevice = loading.Result
            Assert.Equal("Complete", String.Join(",", states))
        End Using
    End Sub

    <Fact>
    Public Sub TableOfTablesWithoutARequiredTableEndsTheLoadInError()
        Dim states As List(Of LoaderState) = Nothing
        Using device As BaslerDevice = Load(LayOutMemory(RequiredTables.Where(Function(name) name <> "TASKEXE TIME").ToArray()), states)
            Assert.Equal(LoaderState.Err, states.First())
            Assert.Equal(0, device.BlockList.Count())
        End Using
    End Sub

    <Fact>
    Public Sub SettingsFileWrittenAndReadBackGivesTheSameBlocksAndValues()
        Dim states As List(Of LoaderState) = Nothing
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".bpf")
        Try
            Using device As BaslerDevice = Load(LayOutMemory(RequiredTables), states)
                Dim gate As IBlock = device.GetBlock("GATE")
                gate.SetAssigned(ConfigType.File, True)
                gate.UserDescription(ConfigType.File) = "Main gate"
                gate.Origin(ConfigType.File) = New Point(40, 60)
                gate.Visible(ConfigType.File) = True
                gate.SetExecutionsPerCycle(ConfigType.File, 2, 4)
                Dim input As IBlockInput = gate.BlockInputs.GetPort(1)
                input.SetAssignment(ConfigType.File, input(ConfigType.RAM))
                device.SaveConfigFile(path)
            End Using

            Using device As New BaslerDevice()
                device.LoadConfigFile(path)
                Assert.Equal("ECM2", device.ProductInfo.ControllerType)
                Assert.Equal({"3 GATE", "258 SOURCE"}, device.BlockList.Select(Function(b) b.BlockNumber & " " & b.BlockName))
                Dim gate As IBlock = device.GetBlock("GATE")
                Assert.True(gate.IsAssigned(ConfigType.File))
                Assert.Equal("Main gate", gate.UserDescription(ConfigType.File))
                Assert.Equal(New Point(40, 60), gate.Origin(ConfigType.File))
                Assert.True(gate.Visible(ConfigType.File))
                Assert.Equal(&H2222US, gate.ExecutionStrategy(ConfigType.File))
                Dim input As IBlockInput = gate.BlockInputs.GetPort(1)
                Assert.Equal("GATE_IN", input.PortName)
                Assert.Equal({258, 1}, {input(ConfigType.File).BlockNumber, input(ConfigType.File).PortNumber})
                Assert.Equal("SOURCE_OUT", device.GetBlock(258).BlockOutputs.GetPort(1).PortName)
            End Using
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>Moving a block that has no execution strategy yet (0) to a slot ends, leaving it 0.</summary>
    <Fact>
    Public Sub SlotOfABlockWithoutStrategyIsSet()
        Dim states As List(Of LoaderState) = Nothing
        Using device As BaslerDevice = Load(LayOutMemory(RequiredTables), states)
            ' SOURCE has no record in EXE RAM.
            Dim source As IBlock = device.GetBlock("SOURCE")
            Assert.Equal(0US, source.ExecutionStrategy(ConfigType.RAM))
            Dim setting As Task(Of UShort) = Task.Run(Function() source.SetExecutionSlot(ConfigType.RAM, 3))
            Assert.True(setting.Wait(TimeSpan.FromSeconds(20)), "setting the slot did not end")
            Assert.Equal(0US, setting.Result)
        End Using
    End Sub
End Class
