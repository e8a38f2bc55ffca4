using System;
using System.Collections.Generic;
using System.Linq;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;
using Dev = Basler.BESTCOMSPro.Device;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// The document's settings file and device work, done through the Device model (005): a
    /// settings file is read and written by its ConfigFile, a device is read by its load tables
    /// task over the managed connection. The blocks of the model become the engine's blocks; on
    /// saving, the File settings go back into the model.
    /// </summary>
    internal sealed unsafe partial class NativeDoc
    {
        private Dev.BaseBaslerDevice _device = new Dev.BaslerDevice();

        /// <summary>Asks where to save when the document has no file yet; null cancels.</summary>
        internal Func<string> AskFileName;

        /// <summary>Tells the user why a settings file can't be read.</summary>
        internal Action<string> ShowMessage;

        internal Dev.BaseBaslerDevice Device { get { return _device; } }

        /// <summary>Reads a settings file into the File configuration.</summary>
        internal bool Open(string fileName)
        {
            Dev.BaseBaslerDevice device = new Dev.BaslerDevice();
            try
            {
                device.LoadConfigFile(fileName);
            }
            catch (Exception e)
            {
                // An unreadable or newer file is reported to the user and leaves the document as it was.
                Utils.AddExceptionToEventsLog(e, false);
                if (ShowMessage != null) ShowMessage(e.Message);
                return false;
            }
            _device = device;
            FileName = fileName;
            LoadBlocks(ConfigType.File);
            // A configuration is named for its file, as the Device model names the RAM's by the file it finds for it.
            SetConfigName(ConfigType.File, System.IO.Path.GetFileNameWithoutExtension(fileName));
            Modified = false;
            return true;
        }

        internal bool Save()
        {
            if (string.IsNullOrEmpty(FileName)) return SaveAs();
            StoreBlocks(ConfigType.File);
            StoreUserDefinitions();
            try
            {
                _device.SaveConfigFile(FileName);
            }
            catch (Exception e)
            {
                Utils.AddExceptionToEventsLog(e, false);
                return false;
            }
            Modified = false;
            return true;
        }

        internal bool SaveAs()
        {
            string fileName = AskFileName == null ? null : AskFileName();
            if (string.IsNullOrEmpty(fileName)) return false;
            FileName = fileName;
            return Save();
        }

        /// <summary>The controller type a settings file was made for, or empty when it can't be read.</summary>
        internal static string ReadControllerType(string fileName)
        {
            try
            {
                using (Dev.BaseBaslerDevice device = new Dev.BaslerDevice())
                {
                    device.LoadConfigFile(fileName);
                    return device.ProductInfo.ControllerType;
                }
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Reads the tables, blocks and the RAM and Flash configurations of the connected device.
        /// progress is told each step and returns false to stop.
        /// </summary>
        internal bool LoadFromDevice(IConnection connection, Func<LoaderAction, bool> progress)
        {
            Dev.BaseBaslerDevice device = new Dev.BaslerDevice();
            device.Connection = connection;
            Dev.LoaderState result = Dev.LoaderState.Err;
            HashSet<LoaderAction> started = new HashSet<LoaderAction>();
            int told = 0;
            using (Dev.ILoadTablesTask task = device.GetLoadTablesTask(null))
            {
                // The task reads the block definitions, alarms, RAM and Flash at once; each step is
                // told once, in the dialog's order, when it and the steps before it have started.
                // Validation follows every read, so all the steps before it have then run.
                task.Progress += (sender, state) =>
                {
                    lock (started)
                    {
                        started.Add(ActionOf(state));
                        while (told < Steps.Length && (started.Contains(Steps[told]) || state == Dev.LoaderState.ValidatingControllerComplete))
                            if (!progress(Steps[told++])) sender.Cancel();
                    }
                };
                task.Complete += (sender, state) => { if (result != Dev.LoaderState.Err) result = state; };
                result = Dev.LoaderState.Connecting;
                task.Start();
            }
            if (result != Dev.LoaderState.Complete) return false;

            _device = device;
            LoadBlocks(ConfigType.File, ConfigType.RAM, ConfigType.FLASH);
            LoadConfigEntries();
            LoadAlarms(connection);
            SetConfigName(ConfigType.RAM, device.get_ConfigName(ConfigType.RAM));
            SetConfigName(ConfigType.FLASH, device.get_ConfigName(ConfigType.FLASH));
            State = ReadState();
            progress(LoaderAction.Complete);
            return true;
        }

        /// <summary>
        /// Writes the input settings of the RAM or Flash configuration to the connected device, where
        /// LoadFromDevice reads them: the Application Configuration Table (ACT RAM or ACT FL), one
        /// 14-byte record per assigned input (block, port, source block or 0 for a constant, the
        /// output's number or the value, initials), then an empty record that ends the table.
        /// Nothing is sent for the File configuration or without a device.
        /// </summary>
        internal bool Send(ConfigType config)
        {
            if (config == ConfigType.File || State == DeviceState.NotConnected || _device.Connection == null) return true;
            Dev.ITableEntry table = _device.TablesList.GetEntry(config == ConfigType.RAM ? "ACT RAM" : "ACT FL");
            if (table == null) return false;
            DeviceWriteData data = new DeviceWriteData();
            int records = 1;
            foreach (NativeBlock block in Blocks)
            {
                foreach (NativePort port in block.Inputs)
                {
                    PortState state = port.State(config);
                    if (!state.Assigned) continue;
                    bool isFloat = *(int*)((byte*)port.Ptr + 36) == (int)IODataType.Float;
                    data.AddInt16(block.Number);
                    data.AddInt16((short)port.Number);
                    data.AddInt16((short)Math.Max(0, state.SourceBlock));
                    data.AddInt32(state.SourceBlock >= 0 ? state.SourcePort : isFloat ? BitConverter.ToInt32(BitConverter.GetBytes(state.FloatValue), 0) : state.IntValue);
                    data.AddString(state.Initials, 4, true);
                    if (config == ConfigType.RAM && state.SourceBlock < 0)
                    {
                        *(int*)((byte*)port.Ptr + 68) = (int)table.StartAddress + 14 * (records - 1) + 6;
                        *(CNumberIO*)((byte*)port.Ptr + 72) = isFloat ? new CNumberIO(state.FloatValue) : new CNumberIO(state.IntValue);
                    }
                    records++;
                }
            }
            data.AddByteArray(new byte[14]);
            if (records * 14 > table.ByteCount || !_device.Connection.WriteMemory(table.StartAddress, data)) return false;
            if (config == ConfigType.RAM && RamSent != null) RamSent();
            return true;
        }

        /// <summary>Told when the RAM configuration was sent: its constants' running values moved.</summary>
        internal Action RamSent;

        /// <summary>
        /// Tools > Compact RAM: the device's RAM user area (DWG AREA RAM) read as the Device model reads it, its
        /// records (block positions, connections, block, port and comment infos) written back in their order
        /// after the palette size without the &HFF padding between them, then the byte that ended the area over
        /// the bytes freed. The product info takes the new used size.
        /// </summary>
        internal bool CompactUserArea()
        {
            if (State == DeviceState.NotConnected || _device.Connection == null) return false;
            Dev.UserAreaTable area = new Dev.UserAreaTable();
            area.Initialize(_device, "DWG AREA RAM");
            area.Load(System.Threading.CancellationToken.None);
            if (area.LastAddress <= area.StartAddress) return false;
            List<KeyValuePair<uint, int>> records = new List<KeyValuePair<uint, int>>();
            records.AddRange(area.BlockPositionList.Select(r => new KeyValuePair<uint, int>(r.TableAddress, 8)));
            records.AddRange(area.ConnectionList.Select(r => new KeyValuePair<uint, int>(r.StructureAddress, r.StructureSize)));
            records.AddRange(area.BlockInfoList.Select(r => new KeyValuePair<uint, int>(r.TableAddress, r.StructureSize)));
            records.AddRange(area.PortInfoList.Select(r => new KeyValuePair<uint, int>(r.TableAddress, r.RecordSize)));
            records.AddRange(area.CommentList.Select(r => new KeyValuePair<uint, int>(r.TableAddress, r.RecordSize)));
            byte[] old = _device.Connection.ReadDevice(area.StartAddress, (int)(area.LastAddress - area.StartAddress) + 1).Buffer.ToArray();
            List<byte> packed = old.Take(8).ToList();
            foreach (KeyValuePair<uint, int> record in records.OrderBy(r => r.Key)) packed.AddRange(old.Skip((int)(record.Key - area.StartAddress)).Take(record.Value));
            uint used = (uint)packed.Count;
            while (packed.Count < old.Length) packed.Add(old[old.Length - 1]);
            DeviceWriteData data = new DeviceWriteData();
            data.AddByteArray(packed);
            if (!_device.Connection.WriteMemory(area.StartAddress, data)) return false;
            _device.ProductInfo.SetUserAreaInfo(area.StartAddress, area.EndAddress, area.StartAddress + used);
            return true;
        }

        /// <summary>
        /// The entries of the device's CONFIG table (Modbus addresses, time, COM port, Ethernet), as
        /// the document's configuration list gives them to the settings screens.
        /// </summary>
        private void LoadConfigEntries()
        {
            ConfigEntries.Clear();
            foreach (Dev.ConfigEntry entry in _device.DeviceInfo.ConfigTable)
            {
                CConfigListEntry* native = NativeHeap.New<CConfigListEntry>(entry);
                native->eStructureType = (short)entry.Type;
                native->iFixed = entry.IsFixed ? 1 : 0;
                native->ulCommandCode = entry.CommandCode;
                new App.ConfigEntry(null, native).Description = entry.Description;
                ConfigEntries.Add((IntPtr)native);
            }
            Ptr->configListLength = ConfigEntries.Count;
        }

        /// <summary>
        /// The device's alarm definitions, as the document's alarm structures (numbered in their order, as the
        /// alarm log names them): the ALARM_STRUCT table's 42-byte entries (source, classification, bit count,
        /// description size, the address of the bits' descriptions, the current and old bits, security level),
        /// each with the descriptions of its bits.
        /// </summary>
        private void LoadAlarms(IConnection connection)
        {
            Dev.ITableEntry table = _device.TablesList.GetEntry("ALARM_STRUCT");
            DeviceReadData data = table == null ? null : connection.ReadDevice((uint)table.StartAddress, table.ByteCount);
            if (data == null || data.Count < 42) return;
            int count = data.Count / 42;
            CAlarm* alarms = (CAlarm*)System.Runtime.InteropServices.Marshal.AllocHGlobal(sizeof(CAlarm) * count);
            for (int i = 0; i < count; i++)
            {
                CAlarm* alarm = alarms + i;
                *alarm = default(CAlarm);
                alarm->structureId = i;
                alarm->FnumBits = Math.Min((int)data.ReadInt16(42 * i + 24), CAlarm.MAX_BITS);
                alarm->descriptionSize = data.ReadInt16(42 * i + 26);
                alarm->descriptionStart = (uint)data.ReadInt32(42 * i + 28);
                alarm->FSecurityLevel = (byte)data.ReadInt16(42 * i + 40);
                CopyText(data.ReadString(42 * i, 12), alarm->source, 64);
                DeviceReadData texts = connection.ReadDevice(alarm->descriptionStart, alarm->FnumBits * alarm->descriptionSize);
                for (int bit = 0; texts != null && bit < alarm->FnumBits && (bit + 1) * alarm->descriptionSize <= texts.Count; bit++)
                    CopyText(texts.ReadString(bit * alarm->descriptionSize, alarm->descriptionSize), (char*)((byte*)alarm + 4608 + 112 * bit), 56);
            }
            Alarms->pAlarms = alarms;
            Alarms->items = count;
        }

        /// <summary>
        /// The attentions of the connected device's logger blocks, from its ATTENTIONS table: 28-byte records
        /// (block number, state, header start and end, data start and end, bytes used by the module and in all).
        /// Returns how many hold records to read.
        /// </summary>
        internal int UpdateAttentions()
        {
            Dev.ITableEntry table = _device.TablesList.GetEntry("ATTENTIONS");
            DeviceReadData data = table == null || _device.Connection == null || State == DeviceState.NotConnected ? null
                : _device.Connection.ReadDevice((uint)table.StartAddress, table.ByteCount);
            int count = 0;
            for (int at = 0; data != null && at + 28 <= data.Count; at += 28)
            {
                NativeBlock block = FindBlock(data.ReadInt16(at));
                CAttnInfo* info = block == null ? null : block.Ptr->pAttnBlk;
                if (info == null) continue;
                info->m_attentionStatus = data.ReadInt16(at + 2);
                info->m_nHeaderStart = data.ReadInt32(at + 4);
                info->m_nHeaderEnd = data.ReadInt32(at + 8);
                info->m_nDataStart = data.ReadInt32(at + 12);
                info->m_nDataEnd = data.ReadInt32(at + 16);
                info->m_nModuleByteUsed = data.ReadInt32(at + 20);
                info->m_nTotalByteUsed = data.ReadInt32(at + 24);
                if (info->m_attentionStatus == (int)Basler.BESTCOMSPro.ccTool.App.AttentionState.ValidData) count++;
            }
            return count;
        }

        private static void CopyText(string text, char* to, int size)
        {
            text = text.TrimEnd('\0');
            int length = Math.Min(text.Length, size - 1);
            for (int i = 0; i < length; i++) to[i] = text[i];
            to[length] = '\0';
        }

        /// <summary>
        /// The steps in the order the load dialog (002) lists them.
        /// </summary>
        private static readonly LoaderAction[] Steps = { LoaderAction.Connecting, LoaderAction.LoadAddressTable, LoaderAction.LoadingBlocksTable,
            LoaderAction.LoadingBlockdefinitions, LoaderAction.LoadingRamSetting, LoaderAction.LoadFlash, LoaderAction.LoadDiagramInfo,
            LoaderAction.LoadingBlockAlarms, LoaderAction.Validating };

        private static LoaderAction ActionOf(Dev.LoaderState state)
        {
            switch (state)
            {
                case Dev.LoaderState.UploadTableOfTables: return LoaderAction.UploadTableOfTables;
                case Dev.LoaderState.UploadBlockDefinitions: return LoaderAction.UploadBlockDefinitions;
                case Dev.LoaderState.UploadAlarmDefinitions: return LoaderAction.UploadAlarmDefinitions;
                case Dev.LoaderState.ReadRAMConfiguration: return LoaderAction.ReadRAMConfiguration;
                case Dev.LoaderState.ReadFlashConfiguration: return LoaderAction.ReadFlashConfiguration;
                case Dev.LoaderState.ValidatingController: return LoaderAction.ValidatingController;
                case Dev.LoaderState.Complete: return LoaderAction.Complete;
                default: return LoaderAction.Connecting;
            }
        }

        /// <summary>
        /// Makes the engine's blocks from the model's, with their settings in the given
        /// configurations.
        /// </summary>
        private void LoadBlocks(params ConfigType[] configs)
        {
            List<NativeBlock> blocks = new List<NativeBlock>();
            foreach (Dev.IBlock source in _device.BlockList)
            {
                NativeBlock block = new NativeBlock(this, source.BlockNumber, source.BlockName, source.BlockVersion, source.BlockRevision,
                    source.BlockDate, (byte)source.BlockType, source.ExecutionTime, source.MaxExecutions, source.SpecialFunction);
                block.TypeName = source.BlockTypeString;
                block.Properties = ((Dev.Block)source).GetPropertiesString();
                block.Source = source;
                NativeHeap.Register((byte*)block.Ptr + 340, ((Dev.Block)source).UserDefinitionPositions);
                *((byte*)block.Ptr + 244) = source.BlockGroup;
                *(int*)((byte*)block.Ptr + 336) = source.IsPurchased() ? 1 : 0;
                foreach (Dev.IBlockInput input in source.BlockInputs)
                {
                    NativePort port = new NativePort(block, input.PortNumber, PortType.Input, input.PortName, (short)input.DataType, input.IsParameter);
                    port.ShortName = input.ShortName;
                    port.Source = input;
                    NativeHeap.Register((byte*)port.Ptr + 176, ((Dev.BlockIO)input).UserDefinitionPositions);
                    SetPortFields(port, input);
                    block.Inputs.Add(port);
                }
                foreach (Dev.IBlockOutput output in source.BlockOutputs)
                {
                    NativePort port = new NativePort(block, output.PortNumber, PortType.Output, output.PortName, (short)output.DataType, false);
                    port.ShortName = output.ShortName;
                    port.Source = output;
                    NativeHeap.Register((byte*)port.Ptr + 176, ((Dev.BlockIO)output).UserDefinitionPositions);
                    SetPortFields(port, output);
                    block.Outputs.Add(port);
                }
                blocks.Add(block);
            }
            SetBlocks(blocks);
            SetTables(_device.TablesList);
            UserDefinitions.Clear();
            foreach (Dev.IUserDefinition definition in _device.UserDefinitions)
            {
                UserDefinitions.Add((IntPtr)Module1.NewUserDefinition(definition.Name, definition.Description));
            }
            foreach (NativeBlock block in Blocks)
            {
                foreach (ConfigType config in configs) LoadSettings(block, config);
            }
        }

        /// <summary>Where the port's running value is in the device's RAM, and how it is shown.</summary>
        private static void SetPortFields(NativePort port, Dev.IBlockIO io)
        {
            byte* p = (byte*)port.Ptr;
            *(int*)(p + 52) = (int)io.DisplayBase;
            *(int*)(p + 56) = (int)io.DefaultBase;
            *(int*)(p + 68) = (int)io.RamValueAddress;
            *(int*)(p + 196) = (int)io.SymbolType;
            *(int*)(p + 204) = io.IsVisible ? 0 : 1;    // HiddenPort: the lists of inputs and of parameters tell them apart by it
        }

        /// <summary>The device's tables, as the table list reads them from the document.</summary>
        private void SetTables(IEnumerable<Dev.ITableEntry> tables)
        {
            List<Dev.ITableEntry> list = new List<Dev.ITableEntry>(tables);
            CAddressListEntry* entries = (CAddressListEntry*)Module1.@new((uint)(Math.Max(1, list.Count) * sizeof(CAddressListEntry)));
            for (int i = 0; i < list.Count; i++)
            {
                *(uint*)((byte*)&entries[i] + 8) = list[i].StartAddress;
                *(uint*)((byte*)&entries[i] + 12) = list[i].EndAddress;
                string name = list[i].Name ?? string.Empty;
                for (int c = 0; c < name.Length && c < 63; c++) entries[i].name[c] = name[c];
            }
            Ptr->m_AddressList.m_pEntries = entries;
            Ptr->m_AddressList.m_belEntries = list.Count;
        }

        private static void LoadSettings(NativeBlock block, ConfigType config)
        {
            Dev.IBlock source = (Dev.IBlock)block.Source;
            BlockState state = block.State(config);
            state.Assigned = source.get_IsAssigned(config);
            state.Visible = source.get_Visible(config);
            state.UserDescription = source.get_UserDescription(config) ?? string.Empty;
            state.ExecutionStrategy = source.get_ExecutionStrategy(config);
            state.ExecutionIndex = source.get_ExecutionOrder(config);
            foreach (NativePort port in block.Inputs)
            {
                Dev.IBlockInput input = (Dev.IBlockInput)port.Source;
                Dev.IAssignment assignment = input[config];
                PortState portState = port.State(config);
                portState.UserDescription = input.get_UserDescription(config) ?? string.Empty;
                portState.Assigned = assignment.Type != Dev.AssignmentType.NotAssigned;
                portState.SourceBlock = assignment.Type == Dev.AssignmentType.Port ? assignment.BlockNumber : -1;
                portState.SourcePort = assignment.Type == Dev.AssignmentType.Port ? assignment.PortNumber : -1;
                if (assignment.Type == Dev.AssignmentType.Constant && assignment.Value != null)
                {
                    portState.IntValue = assignment.Value.IntegerValue;
                    portState.FloatValue = assignment.Value.FloatValue;
                }
            }
            foreach (NativePort port in block.Outputs)
            {
                port.State(config).UserDescription = ((Dev.IBlockIO)port.Source).get_UserDescription(config) ?? string.Empty;
            }
        }

        /// <summary>Puts the engine's settings of a configuration back into the model's blocks.</summary>
        private void StoreBlocks(ConfigType config)
        {
            foreach (NativeBlock block in Blocks)
            {
                Dev.IBlock source = block.Source as Dev.IBlock;
                if (source == null) continue;
                BlockState state = block.State(config);
                source.SetAssigned(config, state.Assigned);
                source.set_Visible(config, state.Visible);
                source.set_UserDescription(config, state.UserDescription);
                ((Dev.Block)source).SetExecutionStrategy(config, state.ExecutionStrategy);
                source.set_ExecutionOrder(config, state.ExecutionIndex);
                foreach (NativePort port in block.Inputs)
                {
                    Dev.IBlockInput input = (Dev.IBlockInput)port.Source;
                    PortState portState = port.State(config);
                    input.set_UserDescription(config, portState.UserDescription);
                    input.SetAssignment(config, new SettingAssignment(portState));
                }
                foreach (NativePort port in block.Outputs)
                {
                    ((Dev.IBlockIO)port.Source).set_UserDescription(config, port.State(config).UserDescription);
                }
            }
        }

        /// <summary>Puts the engine's user definitions back into the model, whose file keeps them; a kept name keeps its selection.</summary>
        private void StoreUserDefinitions()
        {
            Dev.UserDefinitions model = _device.DeviceInfo.UserDefinitions;
            Dictionary<string, Dev.IUserDefinition> kept = model.ToDictionary(d => d.Name);
            model.Clear();
            foreach (IntPtr entry in UserDefinitions)
            {
                Dev.IUserDefinition definition;
                string name = new string(((CUserDefsEntry*)entry)->name);
                if (!kept.TryGetValue(name, out definition)) definition = new Dev.UserDefinition { Name = name };
                definition.Description = new string(((CUserDefsEntry*)entry)->description);
                model.Add(definition);
            }
        }

        /// <summary>An input's setting as the Device model takes it.</summary>
        private sealed class SettingAssignment : Dev.IAssignment
        {
            private readonly PortState _state;

            internal SettingAssignment(PortState state) { _state = state; }

            public Dev.AssignmentType Type
            {
                get
                {
                    if (!_state.Assigned) return Dev.AssignmentType.NotAssigned;
                    return _state.SourceBlock >= 0 ? Dev.AssignmentType.Port : Dev.AssignmentType.Constant;
                }
            }

            public string BlockName { get { return string.Empty; } }
            public int BlockNumber { get { return Math.Max(0, _state.SourceBlock); } }
            public string PortName { get { return string.Empty; } }
            public int PortNumber { get { return Math.Max(0, _state.SourcePort); } }
            public string StringValue { get { return _state.IntValue.ToString(); } }

            /// <summary>For an output the model keeps the port number as the value.</summary>
            public NumericValue Value
            {
                get
                {
                    NumericValue value = new NumericValue(_state.SourceBlock >= 0 ? _state.SourcePort : _state.IntValue);
                    if (_state.SourceBlock < 0) value.SetValue(_state.FloatValue);
                    return value;
                }
            }
        }
    }
}

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>The product information of the device model.</summary>
    internal sealed unsafe partial class NativeDoc
    {
        internal string ControllerType { get { return _device.ProductInfo.ControllerType; } }

        /// <summary>The compatibility number of the device's communication firmware: its version.</summary>
        internal int CommCC { get { return _device.ProductInfo.CommBoardVersion; } }

        internal string AppVersion(bool includeSvnVersion) { return _device.ProductInfo.FormattedAppVersion(includeSvnVersion); }

        internal string BootVersion(bool includeSvnVersion) { return _device.ProductInfo.FormattedBootVersion(includeSvnVersion); }

        internal DateTime AppVersionDate { get { return _device.ProductInfo.GetAppVersionDate(); } }

        internal DateTime BootVersionDate { get { return _device.ProductInfo.GetBootVersionDate(); } }

        internal string ExciterName
        {
            get { return _device.ProductInfo.ExciterName; }
            set { _device.ProductInfo.ExciterName = value; }
        }

        /// <summary>How far the controller's clock is from the PC's (a settings file has no clock).</summary>
        internal TimeSpan ClockOffset;

        /// <summary>
        /// The clock of a connected device, where it keeps it: the READ TIME table gives it, a write to the
        /// SET TIME table sets it (year as 2 bytes, month, day, hour, minute, second). False without one.
        /// </summary>
        internal bool ReadClock(out DateTime time)
        {
            time = DateTime.MinValue;
            Dev.ITableEntry table = State == DeviceState.NotConnected || _device.Connection == null ? null : _device.TablesList.GetEntry("READ TIME");
            if (table == null) return false;
            DeviceReadData data = _device.Connection.ReadDevice(table.StartAddress, 7);
            if (data.Count != 7) return false;
            time = new DateTime(data.ReadUInt16(0), data.ReadByte(2), data.ReadByte(3), data.ReadByte(4), data.ReadByte(5), data.ReadByte(6));
            return true;
        }

        internal bool SetClock(DateTime time)
        {
            Dev.ITableEntry table = State == DeviceState.NotConnected || _device.Connection == null ? null : _device.TablesList.GetEntry("SET TIME");
            if (table == null) return false;
            DeviceWriteData data = new DeviceWriteData();
            data.AddUInt16((ushort)time.Year);
            data.AddByteArray(new[] { (byte)time.Month, (byte)time.Day, (byte)time.Hour, (byte)time.Minute, (byte)time.Second });
            return _device.Connection.WriteMemory(table.StartAddress, data);
        }

        /// <summary>
        /// The controller's state, where the device keeps it: the byte after the two controllers' Modbus addresses in
        /// the MAIN STATES table; NotConnected when the device does not answer. A state written to the STATE CTRL table
        /// asks for it; the state then read is returned.
        /// </summary>
        internal DeviceState ReadState()
        {
            Dev.ITableEntry table = _device.TablesList.GetEntry("MAIN STATES");
            DeviceReadData data = _device.Connection.ReadDevice(table.StartAddress + 2, 1);
            return data.Count == 1 ? (DeviceState)data.ReadByte(0) : DeviceState.NotConnected;
        }

        internal DeviceState RequestState(DeviceState state)
        {
            DeviceWriteData data = new DeviceWriteData();
            data.AddByteArray(new[] { (byte)state });
            _device.Connection.WriteMemory(_device.TablesList.GetEntry("STATE CTRL").StartAddress, data);
            return ReadState();
        }

        internal string GetPassword(SecurityLevel level) { return _device.ProductInfo.GetPassword(level); }

        internal bool SetPassword(SecurityLevel level, string password) { return _device.ProductInfo.SetPassword(level, password); }
    }
}
