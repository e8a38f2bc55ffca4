using System;
using System.Collections.Generic;
using System.Text;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// Settings work of the document that needs no device: configuration names, copying one
    /// configuration onto another, validation and the reports.
    /// </summary>
    internal sealed unsafe partial class NativeDoc
    {
        private readonly Dictionary<int, string> _configNames = new Dictionary<int, string>();
        private readonly Dictionary<int, IntPtr> _commentTables = new Dictionary<int, IntPtr>();
        internal DeviceTypes DeviceType = DeviceTypes.UnknownDevice;
        /// <summary>The device's RAM user area (DWG AREA RAM) and the bytes its records use, as read from the device.</summary>
        internal UserAreaInfo UserArea
        {
            get
            {
                UserAreaInfo info = new UserAreaInfo { Size = (uint)_device.ProductInfo.UserAreaSize, UsedSize = (uint)_device.ProductInfo.UserAreaUsedBytes };
                var table = _device.TablesList.GetEntry("DWG AREA RAM");
                if (table != null) { info.StartAddress = table.StartAddress; info.EndAddress = table.EndAddress; }
                return info;
            }
        }
        /// <summary>The device's logic time slice (TINT), in milliseconds in its product information.</summary>
        internal TimeSpan TintRate { get { return TimeSpan.FromTicks((long)Math.Round(_device.ProductInfo.tintRate * TimeSpan.TicksPerMillisecond)); } }
        internal int TimeFraction = 1000;
        private CFlashSaveInfo* _flashSaveInfo;

        /// <summary>What the device last reported of its save to Flash; zero until read.</summary>
        internal CFlashSaveInfo* FlashSaveInfo
        {
            get
            {
                if (_flashSaveInfo == null) _flashSaveInfo = NativeHeap.New<CFlashSaveInfo>(this);
                return _flashSaveInfo;
            }
        }

        internal string ConfigName(ConfigType config)
        {
            string name;
            return _configNames.TryGetValue((int)config, out name) ? name : string.Empty;
        }

        internal void SetConfigName(ConfigType config, string name)
        {
            _configNames[(int)config] = name ?? string.Empty;
        }

        /// <summary>
        /// Copies one configuration onto another; a copy onto File marks the document modified, one
        /// onto RAM or Flash is sent to the connected device.
        /// </summary>
        internal bool Copy(ConfigType from, ConfigType to)
        {
            CopyConfiguration(from, to);
            SetConfigName(to, ConfigName(from));
            if (to == ConfigType.File) Modified = true;
            return Send(to);
        }

        /// <summary>Lists each assigned block of the File configuration with inputs left unassigned.</summary>
        internal string Validate(bool errorsOnly)
        {
            StringBuilder report = new StringBuilder();
            foreach (NativeBlock block in Blocks)
            {
                if (!block.State(ConfigType.File).Assigned) continue;
                foreach (NativePort input in block.Inputs)
                {
                    if (!input.State(ConfigType.File).Assigned)
                        report.AppendFormat("{0}: input {1} is not assigned.", block.Name, input.Name).AppendLine();
                }
            }
            if (report.Length == 0 && !errorsOnly) report.AppendLine("No errors.");
            return report.ToString();
        }

        /// <summary>One line per block setting that differs between the two configurations.</summary>
        internal string GetDifferences(ConfigType left, ConfigType right, ConfigDiffReportFilters filter)
        {
            StringBuilder report = new StringBuilder();
            foreach (NativeBlock block in Blocks)
            {
                BlockState a = block.State(left), b = block.State(right);
                if ((filter & ConfigDiffReportFilters.ExecutionStrategy) != 0 && a.ExecutionStrategy != b.ExecutionStrategy)
                    report.AppendFormat("{0}: execution strategy {1} / {2}", block.Name, a.ExecutionStrategy, b.ExecutionStrategy).AppendLine();
                if ((filter & ConfigDiffReportFilters.UserDescr) != 0 && a.UserDescription != b.UserDescription)
                    report.AppendFormat("{0}: description \"{1}\" / \"{2}\"", block.Name, a.UserDescription, b.UserDescription).AppendLine();
                if ((filter & ConfigDiffReportFilters.Assignments) == 0) continue;
                foreach (NativePort input in block.Inputs)
                {
                    PortState x = input.State(left), y = input.State(right);
                    if (x.Assigned != y.Assigned || x.SourceBlock != y.SourceBlock || x.SourcePort != y.SourcePort || x.IntValue != y.IntValue || x.FloatValue != y.FloatValue)
                        report.AppendFormat("{0}.{1}: assignment differs", block.Name, input.Name).AppendLine();
                }
            }
            return report.ToString();
        }

        internal string GetDetailReport()
        {
            StringBuilder report = new StringBuilder();
            report.AppendFormat("File: {0}", FileName).AppendLine();
            foreach (ConfigType config in new[] { ConfigType.File, ConfigType.RAM, ConfigType.FLASH })
                report.AppendFormat("{0}: Config: {1}", config, ConfigName(config)).AppendLine();
            report.AppendFormat("Blocks: {0}", Blocks.Count).AppendLine();
            return report.ToString();
        }

        internal string GetTableStates()
        {
            return string.Format("State: {0}, Modified: {1}, Blocks: {2}", new App.ControllerState(State), Modified, Blocks.Count);
        }

        /// <summary>Asks whether to save unsaved changes: Yes, No or Cancel.</summary>
        internal Func<System.Windows.Forms.DialogResult> AskSaveChanges;

        /// <summary>
        /// The document can close when it holds no unsaved changes; otherwise the user is asked:
        /// Yes saves first, No closes without saving, Cancel keeps it open.
        /// </summary>
        internal bool CheckClose()
        {
            if (!Modified || AskSaveChanges == null) return true;
            switch (AskSaveChanges())
            {
                case System.Windows.Forms.DialogResult.Yes: return Save();
                case System.Windows.Forms.DialogResult.Cancel: return false;
                default: return true;
            }
        }

        internal void Close()
        {
            SetBlocks(new NativeBlock[0]);
            FileName = string.Empty;
            Modified = false;
        }

        /// <summary>Drops the RAM and Flash settings read from a device.</summary>
        internal void Reset()
        {
            foreach (NativeBlock block in Blocks)
            {
                block.State(ConfigType.RAM).CopyFrom(new BlockState());
                block.State(ConfigType.FLASH).CopyFrom(new BlockState());
            }
            State = DeviceState.NotConnected;
        }

        private const int MAX_COMMENTS = 256;
        private readonly Dictionary<string, KeyValuePair<string, System.Drawing.Point>> _comments = new Dictionary<string, KeyValuePair<string, System.Drawing.Point>>();

        /// <summary>The diagram comments of a configuration, made empty on first use.</summary>
        internal CUserAreaCommentInfoTable* CommentTable(ConfigurationTypeLegacy config)
        {
            IntPtr table;
            if (!_commentTables.TryGetValue((int)config, out table))
            {
                CUserAreaCommentInfoTable* made = NativeHeap.New<CUserAreaCommentInfoTable>(this);
                made->pComments = (CUserAreaCommentInfo*)Module1.@new((uint)(MAX_COMMENTS * sizeof(CUserAreaCommentInfo)));
                table = (IntPtr)made;
                _commentTables[(int)config] = table;
            }
            return (CUserAreaCommentInfoTable*)table;
        }

        /// <summary>Adds a comment under the next free id; its text and place are kept by id.</summary>
        internal void AddComment(ConfigurationTypeLegacy config, string text, System.Drawing.Point location)
        {
            CUserAreaCommentInfoTable* table = CommentTable(config);
            if (table->nAreaCommentCountFull >= MAX_COMMENTS) return;
            int id = 1;
            for (int i = 0; i < table->nAreaCommentCountFull; i++) id = Math.Max(id, table->pComments[i].wCommentId + 1);
            table->pComments[table->nAreaCommentCountFull].wCommentId = id;
            table->nAreaCommentCountFull++;
            _comments[(int)config + ":" + id] = new KeyValuePair<string, System.Drawing.Point>(text, location);
            Modified = true;
        }

        internal void EditComment(ConfigurationTypeLegacy config, int id, string text)
        {
            KeyValuePair<string, System.Drawing.Point> comment;
            if (!_comments.TryGetValue((int)config + ":" + id, out comment)) return;
            _comments[(int)config + ":" + id] = new KeyValuePair<string, System.Drawing.Point>(text, comment.Value);
            Modified = true;
        }
    }
}
