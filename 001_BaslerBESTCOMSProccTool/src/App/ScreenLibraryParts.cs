using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    // The members the ScreenLibrary (014) screens call on ccTool's classes, over the data the
    // managed engine keeps. What the engine's structures have no field for is kept beside them,
    // keyed by the structure's address, so every wrapper of one structure sees the same value.

    public partial class EngineeringUnits
    {
        private static readonly Dictionary<IntPtr, string> _stringUnits = new Dictionary<IntPtr, string>();

        /// <summary>The unit text shown after a value, e.g. "V".</summary>
        public unsafe string StringUnits
        {
            get { string s; return _stringUnits.TryGetValue((IntPtr)pInner, out s) ? s : string.Empty; }
            set { _stringUnits[(IntPtr)pInner] = value ?? string.Empty; }
        }
    }

    public partial class AttentionInfo
    {
        private static readonly Dictionary<int, DateTime> _firstSeen = new Dictionary<int, DateTime>();

        /// <summary>When the program first saw this block's attention (new record).</summary>
        public DateTime Time
        {
            get
            {
                lock (_firstSeen)
                {
                    DateTime t;
                    if (!_firstSeen.TryGetValue(BlockNumber, out t)) { t = DateTime.Now; _firstSeen[BlockNumber] = t; }
                    return t;
                }
            }
        }

        /// <summary>Forgets the time, so the block's next attention is dated anew.</summary>
        internal static void Forget(int blockNumber)
        {
            lock (_firstSeen) { _firstSeen.Remove(blockNumber); }
        }
    }

    public partial class Attentions
    {
        /// <summary>Clears the block's attention: its cached record and its pending state.</summary>
        public unsafe void ClearAttention(string blockName)
        {
            _docList.Remove(blockName);
            AttentionInfo info = GetEntry(blockName);
            if (info != null && info.WrappedInfo != null)
            {
                info.WrappedInfo->m_attentionStatus = 0;
                AttentionInfo.Forget(info.BlockNumber);
            }
        }
    }

    public partial class Alarm
    {
        /// <summary>The alarm structure's class (its structure id).</summary>
        public unsafe int Classification
        {
            get { return pInner->structureId; }
        }
    }

    public partial class AlarmEntry
    {
        /// <summary>The text of the entry's own state.</summary>
        public string GetStatusDescription()
        {
            return GetStatusDescription(Status);
        }
    }

    public partial class ConfigEntry
    {
        private static readonly Dictionary<IntPtr, string> _descriptions = new Dictionary<IntPtr, string>();

        /// <summary>The entry's name as the configuration screens list it.</summary>
        public unsafe string Description
        {
            get { string s; return _descriptions.TryGetValue((IntPtr)pInner, out s) ? s : StructureType.ToString(); }
            internal set { _descriptions[(IntPtr)pInner] = value; }
        }
    }

    public partial class ACTViewUtils
    {
        /// <summary>True when any input of the block is assigned differently in File, RAM and Flash.</summary>
        public bool IsConfigDifferent(string blockName)
        {
            Block block = GetBlock(blockName) as Block;
            if (block == null) return false;
            foreach (IBlockIO input in block.get_InputList(true))
            {
                if (input == null) continue;
                string[] values = new[] { ConfigType.File, ConfigType.RAM, ConfigType.FLASH }
                    .Select(c => { Assignment a = input.get_Assignment(c); return a == null ? string.Empty : a.StringValue; })
                    .ToArray();
                if (values.Distinct().Count() > 1) return true;
            }
            return false;
        }
    }

    public partial class ExeViewUtils
    {
        /// <summary>Puts the listed blocks at the given execution rows of the configuration.</summary>
        public void UpdateBlockRowIndices(ConfigType config, List<BlockRowIndex> rows)
        {
            foreach (BlockRowIndex row in rows)
            {
                Block block = GetBlock(row.BlockName) as Block;
                if (block != null) block.SetExecutionOrder(config, row.RowIndex);
            }
        }

        /// <summary>Zeroes the device's task execution times (its TASKEXE TIME table).</summary>
        public void ResetExecutionTimers()
        {
            Domain domain = (Domain)_domain;
            if (domain.Connection == null) return;
            foreach (TableEntry table in domain.TablesList)
            {
                if (table.Name.Trim() != "TASKEXE TIME") continue;
                DeviceWriteData zeros = new DeviceWriteData();
                zeros.AddByteArray(new List<byte>(new byte[Math.Max(0, table.EndAddress - table.StartAddress)]));
                domain.Connection.WriteMemory((uint)table.StartAddress, zeros, false, true);
            }
        }
    }

    public partial class CrossReferenceReport
    {
        /// <summary>
        /// The cross reference of the configuration: each input with the output it is assigned
        /// to, and each output with the inputs it feeds, as the arguments select.
        /// </summary>
        public string GenerateReport(CrossReferenceReportArguments args)
        {
            List<Block> blocks = ((Domain)_domain).get_BlockList(args.Configuration).Cast<IBlock>().OfType<Block>().ToList();
            Dictionary<string, List<string>> fed = new Dictionary<string, List<string>>();
            StringBuilder inputs = new StringBuilder();
            foreach (Block block in blocks)
            {
                foreach (IBlockIO input in block.get_InputList(args.Configuration, false))
                {
                    if (input == null) continue;
                    Assignment a = input.get_Assignment(args.Configuration);
                    bool fromOutput = a != null && a.Type == AssignmentType.Port;
                    string source = a == null ? string.Empty : fromOutput ? a.BlockName + "." + a.PortName : a.StringValue;
                    if (fromOutput)
                    {
                        List<string> list;
                        if (!fed.TryGetValue(source, out list)) fed[source] = list = new List<string>();
                        list.Add(block.BlockName + "." + input.Name);
                    }
                    if (args.InputSelection == CrossReferenceReportArguments.InputSelectionType.InputsWithPointers && !fromOutput) continue;
                    inputs.AppendFormat("{0}.{1}\t<- {2}", block.BlockName, input.Name, source);
                    if (args.IncludeUserDescriptions) inputs.AppendFormat("\t{0}", input.get_UserDescription(args.Configuration));
                    inputs.AppendLine();
                }
            }
            StringBuilder report = new StringBuilder();
            if (args.IncludeInputs) report.Append(inputs);
            if (args.IncludeOutputs)
            {
                foreach (Block block in blocks)
                {
                    foreach (IBlockIO output in block.get_OutputList(args.Configuration))
                    {
                        if (output == null) continue;
                        List<string> list;
                        fed.TryGetValue(block.BlockName + "." + output.Name, out list);
                        int count = list == null ? 0 : list.Count;
                        if (args.OutputSelection == CrossReferenceReportArguments.OutputSelectionType.OutputsWithOver3Pointers && count <= 3) continue;
                        report.AppendFormat("{0}.{1}\t-> {2}", block.BlockName, output.Name, count == 0 ? string.Empty : string.Join(", ", list));
                        report.AppendLine();
                    }
                }
            }
            return report.ToString();
        }
    }

    public sealed partial class EventRecordBlock
    {
        private IBlockIO InputEndingWith(string suffix)
        {
            foreach (IBlockIO input in get_InputList(true))
            {
                if (input != null && input.Name.EndsWith(suffix)) return input;
            }
            return null;
        }

        /// <summary>The logic trigger input (…TRIG_LOG).</summary>
        public IBlockIO LogicTrigger { get { return InputEndingWith("TRIG_LOG"); } }

        /// <summary>The analog (float) trigger input (…TRIG_FLT).</summary>
        public IBlockIO FloatTrigger { get { return InputEndingWith("TRIG_FLT"); } }

        /// <summary>The enable input (…ENABLE).</summary>
        public IBlockIO EnableInput { get { return InputEndingWith("ENABLE"); } }
    }

    public sealed partial class HardwareSymbols
    {
        /// <summary>Draws the symbol into the window: its frame and its name.</summary>
        public static void DrawHardware(DisplaySymbolType symbol, IntPtr hwnd)
        {
            using (Graphics g = Graphics.FromHwnd(hwnd))
            {
                RectangleF area = g.VisibleClipBounds;
                g.Clear(Color.White);
                RectangleF frame = new RectangleF(area.Width / 4, area.Height / 4, area.Width / 2, area.Height / 2);
                g.DrawRectangle(Pens.Black, frame.X, frame.Y, frame.Width, frame.Height);
                using (StringFormat centre = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                {
                    g.DrawString(symbol.ToString(), SystemFonts.DefaultFont, Brushes.Black, frame, centre);
                }
            }
        }
    }

    public partial class CommentBlock
    {
        /// <summary>The comment's text in its configuration.</summary>
        public unsafe string Text
        {
            get { return Engine.NativeDoc.Of(_domain.GetDocument()).CommentText((ConfigurationTypeLegacy)Context.Configuration, Id); }
        }
    }

    public partial class EventsDocument
    {
        /// <summary>The time between two samples.</summary>
        public virtual TimeSpan TickInterval { get { return SampleRate; } }

        /// <summary>The time between two samples, in milliseconds.</summary>
        public virtual double TickIntervalMsec { get { return SampleRate.TotalMilliseconds; } }
    }

    public unsafe partial class BodeEventsDocument
    {
        /// <summary>The user's comments on the frequency response.</summary>
        public string Comments { get; set; }
    }

    public partial class MemoryViewController
    {
        /// <summary>
        /// Reads device memory and formats it as the view shows it: one item per byte, 16-bit or
        /// 32-bit word of the display mode, in the display base (bytes in hex, as the view edits them), with its bytes as text.
        /// </summary>
        public List<MemoryStructure> ReadMemory(uint startAddress, int byteCount)
        {
            List<MemoryStructure> items = new List<MemoryStructure>();
            byte[] bytes = _domain.Connection.ReadDevice(startAddress, byteCount).Buffer.ToArray();
            int size = _displayMode == DisplayMode.Byte ? 1 : _displayMode == DisplayMode.Word16 ? 2 : 4;
            for (int i = 0; i + size <= bytes.Length; i += size)
            {
                byte[] item = bytes.Skip(i).Take(size).ToArray();
                byte[] value = _isLittleEndian ? item : Enumerable.Reverse(item).ToArray();
                ulong number = 0;
                for (int b = value.Length - 1; b >= 0; b--) number = (number << 8) | value[b];
                items.Add(new MemoryStructure(Format(number, value, size), new string(item.Select(ConvertByteToAscii).ToArray())));
            }
            return items;
        }

        private string Format(ulong number, byte[] value, int size)
        {
            int bits = size * 8;
            if (size == 4 && _dataType == IODataType.SingleFloat)
                return (BitConverter.ToSingle(value, 0) * _engUnits.ScaleFactor + _engUnits.Offset).ToString();
            if (size == 1) return number.ToString("X2"); // The view's GetHex/GetValueOfHex take Byte mode as hex whatever the base.
            switch (_base)
            {
                case Basler.BESTCOMSPro.Utilities.NumberBaseType.Binary:
                    return Convert.ToString((long)number, 2).PadLeft(bits, '0');
                case Basler.BESTCOMSPro.Utilities.NumberBaseType.Octal:
                    return Convert.ToString((long)number, 8);
                case Basler.BESTCOMSPro.Utilities.NumberBaseType.SignedDecimal:
                    long signed = (long)number;
                    if ((number & (1UL << (bits - 1))) != 0) signed -= 1L << bits;
                    return signed.ToString();
                case Basler.BESTCOMSPro.Utilities.NumberBaseType.Decimal:
                    return number.ToString();
                case Basler.BESTCOMSPro.Utilities.NumberBaseType.Boolean:
                    // As the view's GetValueOfHex: all ones is True, zero False, else the "F(0x...)" form.
                    return number == 0 ? bool.FalseString : number == (1UL << bits) - 1 ? bool.TrueString : "F(0x" + number.ToString("X" + (size * 2)) + ")";
                default:
                    return number.ToString("X" + (size * 2));
            }
        }
    }

    public partial class MonitorDocument
    {
        /// <summary>The channels of the monitor, one per entry, in the order they were added.</summary>
        public List<MonitorChannel> DataChannels
        {
            get { return _channelList.Values.ToList(); }
        }
    }

    public partial class Monitor
    {
        private string _title = string.Empty;

        /// <summary>The monitor's name (the imported file's name).</summary>
        public string Title { get { return _title; } }

        /// <summary>The controller the monitor was made for; the import gives none.</summary>
        public string ControllerName { get; private set; } = string.Empty;

        internal void SetTitle(string filename)
        {
            _title = System.IO.Path.GetFileNameWithoutExtension(filename ?? string.Empty);
        }
    }

    public partial class UserDefinition
    {
        private static unsafe void Copy(char* target, int capacity, string value)
        {
            value = value ?? string.Empty;
            int n = Math.Min(value.Length, capacity - 1);
            for (int i = 0; i < n; i++) target[i] = value[i];
            target[n] = '\0';
        }

        internal unsafe void SetName(string value) { Copy(pInner->name, 64, value); }

        internal unsafe void SetDescription(string value) { Copy(pInner->description, 160, value); }
    }

    public partial class UserDefinitionsList
    {
        /// <summary>Removes the user definition of that name.</summary>
        public unsafe void RemoveEntry(string name)
        {
            List<IntPtr> entries = Engine.NativeHeap.Get<List<IntPtr>>(pUserDefs);
            entries.RemoveAll(p => new string(((CUserDefsEntry*)p)->name) == name);
        }

        /// <summary>The names of the definitions, separated by commas, as Value gives and takes them.</summary>
        public override string ToString()
        {
            return string.Join(", ", this.Select(d => d.Name));
        }
    }
}

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    internal sealed unsafe partial class NativeDoc
    {
        /// <summary>The text of a diagram comment, empty when the id is unknown.</summary>
        internal string CommentText(ConfigurationTypeLegacy config, int id)
        {
            KeyValuePair<string, System.Drawing.Point> comment;
            return _comments.TryGetValue((int)config + ":" + id, out comment) ? comment.Key : string.Empty;
        }
    }
}
