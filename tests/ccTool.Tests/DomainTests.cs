using System;
using System.Globalization;
using System.IO;
using System.Linq;
using Basler.BESTCOMSPro.ccTool;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;
using Xunit;

namespace ccTool.Tests
{
    /// <summary>The jobs the plug-ins do through ccTool's Domain, as the shell joins them.</summary>
    public class DomainTests
    {
        private static Domain NewDomain()
        {
            Basler.BESTCOMSPro.ccTool.Shell.ccTool tool = new Basler.BESTCOMSPro.ccTool.Shell.ccTool(CultureInfo.InvariantCulture);
            return tool.createDomain();
        }

        /// <summary>Reads the configuration of the connected device as the load dialog does.</summary>
        private static LoaderProgress ReadDevice(Domain domain)
        {
            LoaderProgress result = null;
            using (AsyncManager<LoaderProgress, LoaderProgress> manager = new AsyncManager<LoaderProgress, LoaderProgress>("load", new TableOfTablesLoader(domain)))
            {
                manager.WorkerDone += (sender, e) => result = e.Result;
                manager.StartWorker(false);
            }
            return result;
        }

        /// <summary>A settings file saved from the stand-in's configuration.</summary>
        private static string SavedFromDevice()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                domain.CopyRamToFile();
                domain.AssociateFile(file);
                domain.SaveConfigFile();
            }
            return file;
        }

        [Fact]
        public void ChangesASettingInAFileAndSavesIt()
        {
            string file = SavedFromDevice();
            Domain domain = NewDomain();
            Assert.True(domain.OpenConfigFile(file));
            Block avr = (Block)domain.BlockList.GetBlock("AVR");
            Assert.Equal(new[] { "SETPOINT", "ENABLE" }, avr.get_InputList(ConfigType.File).Cast<IBlockIO>().Select(p => p.Name));
            BlockInput setpoint = (BlockInput)avr.FindInput("SETPOINT");

            Assert.True(setpoint.UpdateAssignment(new Assignment("123", setpoint.DataType, NumberBaseType.Decimal), ConfigType.File));
            Assert.True(domain.SaveConfigFile());

            Domain reopened = NewDomain();
            Assert.True(reopened.OpenConfigFile(file));
            Assignment saved = ((Block)reopened.BlockList.GetBlock("AVR")).FindInput("SETPOINT").get_Assignment(ConfigType.File);
            Assert.Equal(AssignmentType.Constant, saved.Type);
            Assert.Equal("123", saved.StringValue);
        }

        [Fact]
        public void ReadsTheDeviceAndSavesItsSettingsToAFile()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                LoaderProgress progress = ReadDevice(domain);

                Assert.Equal(LoaderState.Success, progress.State);
                string[] names = domain.BlockList.Cast<IBlock>().Select(b => b.BlockName).ToArray();
                Assert.Contains("AVR", names);
                // The data recorder screens list the device's loggers, found by their special function.
                Assert.Equal(new[] { "DATA_LOGGER" }, domain.get_DataLoggerBlocks(ConfigType.RAM).BlockList.Select(b => b.BlockName));
                Assert.True(domain.CopyRamToFile());
                domain.AssociateFile(file);
                Assert.True(domain.SaveConfigFile());
            }
            Assert.True(File.Exists(file));
        }

        /// <summary>A file made by Upload RAM to File draws its blocks where Dgm RAM drew them once saved and reopened.</summary>
        [Fact]
        public void AFileUploadedFromRamKeepsRamsDiagram()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            string atRam;
            using (StandIn device = new StandIn())
            using (System.Windows.Forms.Panel area = new System.Windows.Forms.Panel { Size = new System.Drawing.Size(800, 300) })
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                atRam = domain.GetDiagramView(ConfigType.RAM, area.Handle).GetObjectAtPosition(600, 100).Block.BlockName;   // the third column's block
                Assert.True(domain.CopyRamToFile());
                domain.AssociateFile(file);
                Assert.True(domain.SaveConfigFile());
            }
            using (System.Windows.Forms.Panel area = new System.Windows.Forms.Panel { Size = new System.Drawing.Size(800, 300) })
            {
                SelectedItem atFile = DiagramTests.OpenDomain(file).GetDiagramView(ConfigType.File, area.Handle).GetObjectAtPosition(600, 100);
                Assert.Equal(atRam, atFile == null ? null : atFile.Block.BlockName);
            }
        }

        /// <summary>A file made by Upload RAM to File keeps RAM's execution strategies, and a block reordered in Exe File its place, once saved and reopened.</summary>
        [Fact]
        public void AFileUploadedFromRamKeepsItsExecutionStrategiesAndOrder()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            short strategy;
            int order;
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.True(domain.CopyRamToFile());
                Block ovl = (Block)domain.BlockList.GetBlock("OVL_P");
                strategy = ovl.get_ExecutionStrategy(ConfigType.RAM).Value;
                order = ovl.get_ExecutionStrategyIndex(ConfigType.RAM) + 3;
                ovl.SetExecutionOrder(ConfigType.File, order);   // as the Reorder dialog places it
                domain.AssociateFile(file);
                Assert.True(domain.SaveConfigFile());
            }
            Block saved = (Block)DiagramTests.OpenDomain(file).BlockList.GetBlock("OVL_P");
            Assert.Equal(strategy, saved.get_ExecutionStrategy(ConfigType.File).Value);
            Assert.Equal(order, saved.get_ExecutionStrategyIndex(ConfigType.File));
        }

        /// <summary>Blocks reordered in Exe File keep their order when a block is added (the Add Block dialog's OK renumbers the indexes).</summary>
        [Fact]
        public void BlocksReorderedInExeFileKeepTheirOrderWhenABlockIsAdded()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.True(domain.CopyRamToFile());
                Block ovl = (Block)domain.BlockList.GetBlock("OVL_P"), mel = (Block)domain.BlockList.GetBlock("MEL_P");
                int first = ovl.get_ExecutionStrategyIndex(ConfigType.File), second = mel.get_ExecutionStrategyIndex(ConfigType.File);
                ovl.SetExecutionOrder(ConfigType.File, second);   // as the Reorder dialog swaps them
                mel.SetExecutionOrder(ConfigType.File, first);
                domain.BlockList.UpdateStrategyTableIndexes(ConfigType.File);
                Assert.True(mel.get_ExecutionStrategyIndex(ConfigType.File) < ovl.get_ExecutionStrategyIndex(ConfigType.File));
            }
        }

        /// <summary>The slots chosen in Exe File (Set Executions Per Cycle, a click on a slot) are the ones its X marks, once saved and reopened too.</summary>
        [Fact]
        public void TheSlotsChosenInExeFileAreTheOnesItMarks()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.True(domain.CopyRamToFile());
                ExeViewUtils exe = domain.GetExecutionViewUtils();
                exe.SetExecutionsPerCycle(ConfigType.File, "OVL_P", 4, 2);   // slot 5's column, 2 per cycle
                Assert.Equal(0x1010, domain.BlockList.GetBlock("OVL_P").get_ExecutionStrategy(ConfigType.File).Value);   // X in slots 5 and 13
                exe.SetExecutionSlot(ConfigType.File, "OVL_P", 2);   // a click in slot 3's column
                domain.AssociateFile(file);
                Assert.True(domain.SaveConfigFile());
            }
            Assert.Equal(0x0404, DiagramTests.OpenDomain(file).BlockList.GetBlock("OVL_P").get_ExecutionStrategy(ConfigType.File).Value);   // slots 3 and 11
        }

        /// <summary>The execution view keeps the stored share of a tint period that an execution block may take, start after start.</summary>
        [Fact]
        public void TheExecutionBlockShareKeepsItsValueOnEachStart()
        {
            Basler.BESTCOMSPro.DataLibrary.AppDatabase.UpdateOrInsertAppSettingShared(Basler.BESTCOMSPro.DataLibrary.AppSettingsEnum.DevelopmentExeBlockPercentage, "85");
            NewDomain().GetExecutionViewUtils();
            NewDomain().GetExecutionViewUtils();
            Assert.Equal("85", Basler.BESTCOMSPro.DataLibrary.AppDatabase.ReadSettingShared(Basler.BESTCOMSPro.DataLibrary.AppSettingsEnum.DevelopmentExeBlockPercentage, "0"));
        }

        /// <summary>The refresh the shell starts on connecting reads the running values of the device's logic.</summary>
        [Fact]
        public void RefreshesTheRunningValuesOfTheDevicesLogic()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                IBlockIO done = domain.BlockList.GetBlock("SSE").FindOutput(1);
                DeviceWriteData value = new DeviceWriteData();
                value.AddSingle(2.5f);
                Assert.True(domain.Connection.WriteMemory(done.RamValueAddress, value));

                domain.RamRefreshTask.RunOnceAndWait();
                Assert.Equal(2.5f, done.RamValue.FloatValue);
            }
        }

        /// <summary>The monitor reads two 32-bit holding registers entered one address apart (1 - 2 and 2 - 3): the read of their joined range ends, the first showing its two words.</summary>
        [Fact]
        public void TheMonitorReadsHoldingRegistersThatOverlap()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                Assert.True(domain.Connection.WriteHoldingRegister(1, new ushort[] { 0x0001, 0x0002, 0x0003 }));
                using (MonitorViewUtils monitor = domain.GetMonitorUtils("Monitor"))
                using (System.Threading.ManualResetEvent done = new System.Threading.ManualResetEvent(false))
                {
                    foreach (int address in new[] { 1, 2 })
                        monitor.AddEntry(new MonitorEntry { EntryType = MonitorEntryType.HoldingRegister, Address = address, DataType = IODataType.UInt_32, ControllerID = 0, RegisterCount = 2, SizeInBytes = 4 });
                    monitor.OnTaskComplete += () => done.Set();
                    monitor.RunOnce();
                    Assert.True(done.WaitOne(10000));
                    Assert.Equal(0x10002, monitor.MonitorList.First().Value.IntegerValue);
                }
            }
        }

        private sealed class Observer : Basler.BESTCOMSPro.Utilities.IObserver
        {
            public readonly System.Threading.ManualResetEvent Told = new System.Threading.ManualResetEvent(false);
            public string ID { get; } = Guid.NewGuid().ToString();
            public void Notify(object context) { Told.Set(); }
        }

        /// <summary>A screen that attaches to the metering job and detaches again before its next read is not told of that read.</summary>
        [Fact]
        public void AnObserverAttachedAndDetachedBeforeAMeteringReadIsNotToldOfIt()
        {
            Basler.BESTCOMSPro.ccTool.Jobs.ReadMeteringPorts job = NewDomain().ReadSelectedPortsTask;
            Observer first = new Observer(), second = new Observer();
            job.Attach(first, null);
            job.Attach(second, null);
            job.Detach(second, null);

            job.RunOnce();
            Assert.True(first.Told.WaitOne(10000));
            Assert.False(second.Told.WaitOne(0));
        }

        /// <summary>The refresh job made on connecting survives the SSE block adding its settings to a new application database.</summary>
        [Fact]
        public void StartsTheRefreshWhileTheSseBlockAddsItsSettings()
        {
            using (Basler.BESTCOMSPro.DataLibrary.AppDatabase db = new Basler.BESTCOMSPro.DataLibrary.AppDatabase())
                db.ExecuteQuery("DELETE FROM AppSettings WHERE SettingName = 'SseHeaderRefreshMS'");
            Basler.BESTCOMSPro.DataLibrary.AppDatabase.Cleanup();
            using (StandIn device = new StandIn())
            using (Domain domain = NewDomain())
            {
                domain.Connection = device.Connect();
                ReadDevice(domain);

                domain.CompleteInitialization();
                Assert.NotNull(domain.RamRefreshTask);
            }
        }

        /// <summary>The SSE block's task goes on reading its ports from the device once the block, unassigned in RAM, is assigned again while the device runs.</summary>
        [Fact]
        public void ReadsTheSsePortsAgainOnceTheSseBlockIsAssignedAgain()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Block sse = (Block)domain.BlockList.GetBlock("SSE");
                sse.set_IsAssigned(ConfigType.RunningConfig, false);
                Assert.True(domain.CopyRamToFile());   // tells the domain's listeners of the change
                sse.set_IsAssigned(ConfigType.RunningConfig, true);
                Assert.True(domain.CopyRamToFile());

                IBlockIO done = sse.FindOutput(1);
                DeviceWriteData value = new DeviceWriteData();
                value.AddSingle(2.5f);
                Assert.True(domain.Connection.WriteMemory(done.RamValueAddress, value));
                for (int i = 0; i < 100 && done.RamValue.FloatValue != 2.5f; i++) System.Threading.Thread.Sleep(100);
                Assert.Equal(2.5f, done.RamValue.FloatValue);
                domain.ClosePlugin();
            }
        }

        /// <summary>The alarm task reads the alarm the device logged: the bit's description, in alarm, with its time and, still active, no clear time.</summary>
        [Fact]
        public void ReadsTheAlarmTheDeviceLogged()
        {
            using (StandIn device = new StandIn("--alarm 4"))
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);

                AlarmEntry entry = domain.Alarms.List.Cast<Alarm>().Single().GetAlarmEntry(4);
                // The log's parse marks the bit in alarm before the alarm list takes its set time: both are waited for.
                for (int i = 0; i < 100 && (entry.Status != AlarmState.Alarm || entry.SetTime < DateTime.Now.AddMinutes(-5)); i++) System.Threading.Thread.Sleep(100);
                Assert.Equal(AlarmState.Alarm, entry.Status);
                Assert.Equal("Field overcurrent", entry.Description);
                Assert.True(entry.SetTime > DateTime.Now.AddMinutes(-5));
                Assert.Equal(DateTime.MinValue, entry.ClearTime);
            }
        }

        [Fact]
        public void SendsSettingsToTheDeviceAndReadsThemBack()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Block avr = (Block)domain.BlockList.GetBlock("AVR");
                avr.FindInput("SETPOINT").UpdateAssignment(new Assignment("123.5", IODataType.Float, NumberBaseType.Decimal), ConfigType.File);
                Assert.True(domain.CopyFileToRam());
                Assert.True(avr.FindInput("ENABLE").UpdateAssignment(new Assignment("1", IODataType.Float, NumberBaseType.Decimal), ConfigType.RAM));

                Domain reread = NewDomain();
                reread.Connection = device.Connect();
                ReadDevice(reread);
                Block sent = (Block)reread.BlockList.GetBlock("AVR");
                Assert.Equal("123.5", sent.FindInput("SETPOINT").get_Assignment(ConfigType.RAM).StringValue);
                Assert.Equal("1", sent.FindInput("ENABLE").get_Assignment(ConfigType.RAM).StringValue);
            }
        }

        /// <summary>With every input of the device assigned (ACT RAM then holds a record of each), a changed setting still reaches the device.</summary>
        [Fact]
        public void SendsASettingWithEveryInputAssigned()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                foreach (Block block in domain.get_BlockList(ConfigType.RAM))
                    for (int i = 1; i <= block.InputCount; i++)
                    {
                        BlockIO input = (BlockIO)block.GetInput(i);
                        if (input.get_Assignment(ConfigType.RAM).Type == AssignmentType.NotAssigned)
                            Assert.True(input.UpdateAssignment(new Assignment("0", input.DataType, NumberBaseType.Decimal), ConfigType.RAM), input.Name);
                    }
                Assert.True(((Block)domain.BlockList.GetBlock("VARL_P")).FindInput("VARL_PICKUP1").UpdateAssignment(new Assignment("12.5", IODataType.Float, NumberBaseType.Decimal), ConfigType.RAM));

                Domain reread = NewDomain();
                reread.Connection = device.Connect();
                ReadDevice(reread);
                Assert.Equal("12.5", ((Block)reread.BlockList.GetBlock("VARL_P")).FindInput("VARL_PICKUP1").get_Assignment(ConfigType.RAM).StringValue);
            }
        }

        /// <summary>The settings screens' "Save Current State": what was changed in the device's RAM is kept in its Flash.</summary>
        [Fact]
        public void SavesTheControllersRamStateToFlash()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.True(((Block)domain.BlockList.GetBlock("AVR")).FindInput("ENABLE").UpdateAssignment(new Assignment("1", IODataType.Float, NumberBaseType.Decimal), ConfigType.RAM));
                domain.SaveControllerState();

                Domain reread = NewDomain();
                reread.Connection = device.Connect();
                ReadDevice(reread);
                Assert.Equal("1", ((Block)reread.BlockList.GetBlock("AVR")).FindInput("ENABLE").get_Assignment(ConfigType.FLASH).StringValue);
            }
        }

        /// <summary>Controller > Set State: the state chosen in its dialog becomes the controller's state, and is told.</summary>
        [Fact]
        public void SetsTheControllerStateChosenInTheDialog()
        {
            using (StandIn device = new StandIn())
            using (Domain domain = NewDomain())
            {
                domain.Connection = device.Connect();
                ReadDevice(domain);
                ControllerState told = null;
                domain.OnStateChange += state => told = state;
                EventHandler choose = (sender, e) =>
                {
                    System.Windows.Forms.Form dialog = System.Windows.Forms.Application.OpenForms.Cast<System.Windows.Forms.Form>().FirstOrDefault(f => f.Text == "Set State");
                    if (dialog == null) return;
                    dialog.Controls.OfType<System.Windows.Forms.RadioButton>().Single(r => r.Text == "Program Stopped").Checked = true;
                    dialog.AcceptButton.PerformClick();
                };
                System.Windows.Forms.Application.Idle += choose;
                try { domain.SetControllerState(); }
                finally { System.Windows.Forms.Application.Idle -= choose; }

                Assert.Equal(2, (int)domain.CurrentControllerState.State);
                Assert.Equal(2, (int)told.State);
                Assert.Equal("Unresolved", told.ToString());
            }
        }

        /// <summary>
        /// A device that stops answering under a connected domain: the controller state task's next pass tells NotConnected;
        /// once it answers again on its port, the connection makes a new link and a later pass tells its state.
        /// </summary>
        [Fact]
        public void ADeviceThatStopsAnsweringIsToldNotConnectedUntilItAnswersAgain()
        {
            using (StandIn device = new StandIn())
            using (Domain domain = NewDomain())
            {
                domain.Connection = device.Connect();
                ReadDevice(domain);
                DeviceState? told = null;
                domain.OnStateChange += state => told = state.State;
                domain.CompleteInitialization();
                device.Stop();
                for (int i = 0; i < 150 && told == null; i++) System.Threading.Thread.Sleep(100);
                Assert.Equal(DeviceState.NotConnected, told);

                told = null;
                device.Start();
                for (int i = 0; i < 150 && told == null; i++) System.Threading.Thread.Sleep(100);
                Assert.Equal(DeviceState.ExecutingApplication, told);
            }
        }

        /// <summary>A state set is asked of the device, which keeps it: a new connection reads it back.</summary>
        [Fact]
        public void TheStateSetIsTheDevicesStateAfterAReconnect()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.Equal(3, (int)domain.SetControllerState(DeviceState.Resolved));
                domain.Connection.Disconnect();

                Domain again = NewDomain();
                again.Connection = device.Connect();
                ReadDevice(again);
                Assert.Equal(3, (int)again.CurrentControllerState.State);
            }
        }

        /// <summary>Table States names the device's state by its own name, not by an alias that shares its value.</summary>
        [Fact]
        public void TableStatesNameTheStateByItsOwnName()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.StartsWith("State: ExecutingApplication,", domain.GetTableStates());
            }
        }

        /// <summary>The execution view's order of a block is its place in the device's execution table, which a reorder sets.</summary>
        [Fact]
        public void TheExecutionOrderIsTheBlocksPlaceInTheExecutionTable()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                ExeViewUtils exe = domain.GetExecutionViewUtils();
                Assert.Equal(1, exe.GetBlockRowIndex(ConfigType.RAM, "OVL_P"));
                exe.UpdateBlockRowIndices(ConfigType.RAM, new System.Collections.Generic.List<BlockRowIndex> { new BlockRowIndex("OVL_P", 5) });
                Assert.Equal(5, exe.GetBlockRowIndex(ConfigType.RAM, "OVL_P"));
            }
        }

        /// <summary>After File to RAM and after a RAM change, the refresh reads the RAM values where the device now keeps them.</summary>
        [Fact]
        public void ShowsTheDevicesRamValuesAfterSendingTheFileToRam()
        {
            using (StandIn device = new StandIn("--device DECS-2100"))
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                domain.RamRefreshTask.RunOnceAndWait();
                IBlockIO pickup = domain.BlockList.GetBlock("UVL_P").FindInput("UVL_PICKUP1");
                pickup.UpdateAssignment(new Assignment("84", IODataType.Float, NumberBaseType.Decimal), ConfigType.File);

                Assert.True(domain.CopyFileToRam());
                domain.RamRefreshTask.RunOnceAndWait();
                Assert.Equal(84f, pickup.get_Value(ConfigType.RAM).FloatValue);
                Assert.True(pickup.UpdateAssignment(new Assignment("79", IODataType.Float, NumberBaseType.Decimal), ConfigType.RAM));
                domain.RamRefreshTask.RunOnceAndWait();
                Assert.Equal(79f, pickup.get_Value(ConfigType.RAM).FloatValue);
            }
        }

        [Fact]
        public void CopiesOneConfigurationOntoAnotherAndReportsTheirDifferences()
        {
            Domain domain = NewDomain();
            domain.OpenConfigFile(SavedFromDevice());
            BlockInput setpoint = (BlockInput)((Block)domain.BlockList.GetBlock("AVR")).FindInput("SETPOINT");
            setpoint.UpdateAssignment(new Assignment("5", setpoint.DataType, NumberBaseType.Decimal), ConfigType.File);

            Assert.Contains("AVR.SETPOINT", domain.GetConfigurationDifferences(ConfigDiffReportFilters.Assignments));
            Assert.True(domain.CopyFileToRam());
            Assert.Equal(string.Empty, domain.GetConfigurationDifferences(ConfigDiffReportFilters.Assignments));
        }

        [Fact]
        public void UserDefinitionsEditedAndCommittedAreTheDocumentsOnes()
        {
            Domain domain = NewDomain();
            using (UserDefinitionsList edited = domain.UserDefinitions)
            {
                edited.BeginTransaction();
                edited.AddEntry("U1", string.Empty);
                edited.CommitTransaction();
            }
            Assert.Equal(new[] { "U1" }, domain.UserDefinitions.Cast<UserDefinition>().Select(d => d.Name));
        }

        [Fact]
        public void ANewDomainTakesTheSecurityLevelTheShellSet()
        {
            Basler.BESTCOMSPro.ccTool.Shell.ccTool tool = new Basler.BESTCOMSPro.ccTool.Shell.ccTool(CultureInfo.InvariantCulture);
            tool.AppSecurity.SecurityLevel = 3;

            Assert.Equal(3, tool.createDomain().GetSecurityLevel());
        }

        [Fact]
        public void AFileThatIsNoSettingsFileIsNotOpenedAndTheUserIsToldWhy()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            File.WriteAllText(file, "not a settings file");
            Domain domain = NewDomain();
            string shown = null;
            domain.OnShowMessageBox += args => shown = args.Prompt;

            Assert.False(domain.OpenConfigFile(file));
            Assert.Equal("Attempted to read past the end of the stream.", shown);
        }

        [Fact]
        public void ImportsADataLogAndSavesAndReopensIt()
        {
            string text = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".txt"), saved = Path.ChangeExtension(text, ".dlg");
            File.WriteAllLines(text, new[] {
                "DL1  Data Logged:   Date=12/01/2026  Time=10:20:30.500", "ControllerID=1A2B", "", "Input Assignments",
                "Vgen:  block=MET output=VAB", "Ifd:  block=MET output=IFD", "", "",
                "3\t0\t0", "2\t0\t0", "4\t0\t0", "1.5\t-2.25\t0", "3\t0.5\t2", "4.75\t8\t4" });
            Domain domain = NewDomain();

            EventsDocument imported = domain.ImportDataLoggerFile(text);
            imported.SaveAs(saved);
            EventsDocument reopened = domain.OpenDataLoggerFile(saved);

            Assert.Equal(new[] { "Vgen", "Ifd" }, reopened.DataChannels.Select(c => c.Name));
            Assert.Equal(new[] { "VAB", "IFD" }, reopened.DataChannels.Select(c => c.AssignedOutputName));
            Assert.Equal(new[] { 1.5f, 3f, 4.75f }, reopened.GetChannelData(0).Data);
        }

        /// <summary>Viewing or saving an attention waits for its record to be read (AttentionsViewController's SaveEventWorker).</summary>
        [Fact]
        public void ReadingTheDataLoggersRecordTellsWhenItIsDone()
        {
            Domain domain = NewDomain();
            domain.OpenConfigFile(SavedFromDevice());
            IEventsDocument record = domain.Attentions.GetDocument("DATA_LOGGER");
            string done = null;
            record.OnDataComplete += (sender, block) => done = block;

            record.GetDataForEvent("DATA_LOGGER", true);

            Assert.Equal("DATA_LOGGER", done);
        }

        /// <summary>Viewing the data logger's attention shows the samples of its record on the device.</summary>
        [Fact]
        public void ReadsTheSamplesOfTheDataLoggersRecord()
        {
            using (StandIn device = new StandIn("--device DECS-2100"))
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                domain.RamRefreshTask.RunOnceAndWait();
                System.Threading.Thread.Sleep(2500);
                domain.Attentions.RefreshAttentions();
                EventsDocument record = (EventsDocument)domain.Attentions.GetDocument("DATA_LOGGER");

                record.GetDataForEvent("DATA_LOGGER", true);

                Assert.Equal(new[] { "VOLTS", "FREQ" }, new[] { 0, 1 }.Select(i => record.GetChannelData(i).AssignedOutputName));
                Assert.InRange(record.SampleCount, 2, 10);
                Assert.InRange(record.GetChannelData(0).Data.First(), 4000f, 4300f);
                Assert.Equal(TimeSpan.FromSeconds(1), record.SampleRate);
            }
        }

        /// <summary>Viewing the SSE block's attention shows the frequency response of its record: frequency, gain and phase.</summary>
        [Fact]
        public void ReadsTheFrequencyResponseOfTheSseBlocksRecord()
        {
            using (StandIn device = new StandIn("--device DECS-2100"))
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                domain.Attentions.RefreshAttentions();
                BodeEventsDocument record = (BodeEventsDocument)domain.Attentions.GetDocument("SSE");

                record.GetDataForEvent("SSE", true);

                Assert.Equal(new[] { "SSE_FREQ", "SSE_AMP1", "SSE_PHASE1" }, record.DataChannels.Select(channel => channel.Name));
                Assert.Equal(0.1f, record.GetChannelData(0).Data.First(), 3);
            }
        }

        [Fact]
        public void ImportsAFrequencyResponsePlot()
        {
            string text = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".txt");
            File.WriteAllLines(text, new[] {
                "[SSE Plot]", "Block: SSE1\tStart Time: 12/01/2026 10:20:30.500  \tEnd Time: 12/01/2026 10:21:00.000  ", "ControllerID=1A2B", "",
                "[Data]", "FREQUENCY\tAMPLITUDE1\t\tPHASE1\t\t", "1.0e+000\t2.5e+000\t-1.0e+001\t", "1.0e+001\t1.5e+000\t-4.5e+001\t" });

            BodeEventsDocument plot = NewDomain().ImportSSEPlotFile(text);

            Assert.Equal(new[] { "FREQUENCY", "AMPLITUDE1", "PHASE1" }, plot.DataChannels.Select(c => c.Name));
            Assert.Equal(new[] { -10f, -45f }, plot.GetChannelData(2).Data);
        }

        /// <summary>Each lookup of the RTM block (the Real Time Monitor's, the task stops') finds the one block whose worker polls the device.</summary>
        [Fact]
        public void LooksUpTheOneRtmBlockOfTheDevice()
        {
            using (StandIn device = new StandIn("--device DECS-2100"))
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);

                Assert.Same(domain.RTMBlock, domain.RTMBlock);
            }
        }

        /// <summary>The Real Time Monitor goes on getting the device's samples once its block, unassigned in RAM, is assigned again while the device runs.</summary>
        [Fact]
        public void MonitorsAgainOnceTheRtmBlockIsAssignedAgain()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                RTMBlock rtm = domain.RTMBlock;
                foreach (RTMChannel channel in rtm.Channels) channel.Enabled = true;
                rtm.Attach(this);
                rtm.Start();

                rtm.set_IsAssigned(ConfigType.RunningConfig, false);
                Assert.True(domain.CopyRamToFile());   // tells the domain's listeners of the change
                rtm.set_IsAssigned(ConfigType.RunningConfig, true);
                Assert.True(domain.CopyRamToFile());
                rtm.GetNextBuffer();
                int samples = 0;
                for (int i = 0; i < 50 && samples == 0; i++)
                {
                    System.Threading.Thread.Sleep(100);
                    samples = rtm.GetNextBuffer().Sum(channel => channel.Data.Count);
                }
                Assert.NotEqual(0, samples);
                domain.ClosePlugin();
            }
        }

        /// <summary>A device whose RTM block holds a signal count above its number of data channels still gives its RTM block, its channels as they are.</summary>
        [Fact]
        public void TakesAnRtmBlockCountingMoreSignalsThanItHasChannels()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                BlockInput count = (BlockInput)domain.RTMBlock.FindInput("RTM_NSIGNALS");
                Assert.True(count.UpdateAssignment(new Assignment("5", count.DataType, NumberBaseType.Decimal), ConfigType.Default));
                // Closed as the program closes a device's window before it opens the device again: its RTM task no longer reads over the connection.
                domain.ClosePlugin();

                Domain again = NewDomain();
                again.Connection = domain.Connection;
                ReadDevice(again);
                Assert.Equal(3, again.RTMBlock.Channels.Count);
            }
        }

        /// <summary>The device's RTM block carries its settings, so the window closes once the RTM is in the Flash configuration.</summary>
        [Fact]
        public void ClosesOnceTheRamIsSavedToFlash()
        {
            using (StandIn device = new StandIn())
            {
                Domain domain = NewDomain();
                domain.Connection = device.Connect();
                ReadDevice(domain);
                Assert.True(domain.CopyRamToFlash());
                domain.ClosePlugin();
            }
        }
    
        /// <summary>The memory view's Boolean display, word by word: zero is False, all ones True, any other word its value in the "F(0x...)" form; in Byte mode the bytes show in hex whatever the base, as the view edits them.</summary>
        [Fact]
        public void TheMemoryViewShowsEachWordAsABooleanAndEachByteInHex()
        {
            using (StandIn device = new StandIn())
            {
                IConnection connection = device.Connect();
                Domain domain = NewDomain();
                domain.Connection = connection;
                DeviceWriteData bytes = new DeviceWriteData();
                bytes.AddByteArray(new byte[] { 0, 0, 0xFF, 0xFF, 0, 1 });
                Assert.True(connection.WriteMemory(0x10, bytes));
                using (MemoryViewController view = domain.GetMemoryViewController())
                {
                    view.DisplayMode = DisplayMode.Word16;
                    view.DisplayBase = NumberBaseType.Boolean;
                    Assert.Equal(new[] { "False", "True", "F(0x0001)" }, view.ReadMemory(0x10, 6).Select(item => item.DisplayString));
                    view.DisplayMode = DisplayMode.Byte;
                    Assert.Equal(new[] { "FF", "00", "01" }, view.ReadMemory(0x13, 3).Select(item => item.DisplayString));
                }
            }
        }

        /// <summary>A memory view write asked to be verified (Edit Value's Verify) fails when the device reads back other bytes: its LOGIN RAM reads as zeros.</summary>
        [Fact]
        public void AVerifiedMemoryViewWriteTheDeviceDoesNotReadBackFails()
        {
            using (StandIn device = new StandIn())
            {
                IConnection connection = device.Connect();
                Domain domain = NewDomain();
                domain.Connection = connection;
                using (MemoryViewController view = domain.GetMemoryViewController())
                    Assert.False(view.WriteMemory(connection.GetDeviceTable("LOGIN RAM").StartAddress, new System.Collections.Generic.List<byte> { 0x41 }, false));
            }
        }

        /// <summary>Tools > Compact RAM: the RAM user area's records are written back without the padding between them.</summary>
        [Fact]
        public void CompactsTheRamUserArea()
        {
            using (StandIn device = new StandIn())
            {
                IConnection connection = device.Connect();
                Domain domain = NewDomain();
                domain.Connection = connection;
                ReadDevice(domain);
                uint start = domain.GetUserAreaInfo(ConfigType.RAM, true).StartAddress;
                byte[] first = { 0x11, 0, 1, 0, 10, 0, 20, 0 }, second = { 0x11, 0, 2, 0, 30, 0, 40, 0 };
                DeviceWriteData records = new DeviceWriteData();
                records.AddByteArray(first.Concat(new byte[] { 0xFF, 0xFF, 0xFF }).Concat(second).Concat(new byte[] { 0 }));
                Assert.True(connection.WriteMemory(start + 8, records));

                Domain compacted = NewDomain();
                compacted.Connection = connection;
                ReadDevice(compacted);
                Assert.Equal(27u, compacted.GetUserAreaInfo(ConfigType.RAM, true).UsedSize);
                compacted.CompactRamUserArea();
                Assert.Equal(24u, compacted.GetUserAreaInfo(ConfigType.RAM, true).UsedSize);

                Domain reread = NewDomain();
                reread.Connection = connection;
                ReadDevice(reread);
                Assert.Equal(24u, reread.GetUserAreaInfo(ConfigType.RAM, true).UsedSize);
                Assert.Equal(first.Concat(second).Concat(new byte[] { 0 }), reread.ReadMemory((int)start + 8, 17).Buffer);
            }
        }
    }
}
