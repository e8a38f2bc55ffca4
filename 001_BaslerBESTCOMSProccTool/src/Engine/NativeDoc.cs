using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// The application object (ccToolApp): security level and controller number in its CSecurity
    /// part at byte 200, which AppSecurity reads and writes.
    /// </summary>
    internal sealed unsafe class NativeApp
    {
        internal readonly ccToolApp* Ptr;
        internal int Locale;

        private NativeApp()
        {
            Ptr = NativeHeap.New<ccToolApp>(this);
        }

        internal static ccToolApp* Create()
        {
            return new NativeApp().Ptr;
        }

        internal byte SecurityLevel { get { return *((byte*)Ptr + 200 + 60); } }
    }

    /// <summary>
    /// The settings document (CFCAdminDoc) of one domain: its blocks in each configuration and the
    /// fields the wrappers read from its memory: the security part at 292 (level at 352), the
    /// block list at 548 (count at 564) and the controller state at 648.
    /// </summary>
    internal sealed unsafe partial class NativeDoc
    {
        internal const int SECURITY_OFFSET = 0x124;
        internal const int BLOCKLIST_OFFSET = 548;
        internal const int STATE_OFFSET = 648;
        internal const int USERDEFS_OFFSET = 1160;
        internal const int ALARM_STORAGE_OFFSET = 732;
        private const int CONFIG_LIST_OFFSET = 2068;   // pConfiguration

        private static readonly List<NativeDoc> _storages = new List<NativeDoc>();

        internal readonly CFCAdminDoc* Ptr;
        internal readonly ccToolApp* App;
        internal readonly List<NativeBlock> Blocks = new List<NativeBlock>();
        internal string FileName = string.Empty;
        internal bool Modified;
        internal readonly List<IntPtr> UserDefinitions = new List<IntPtr>();   // CUserDefsEntry*
        internal readonly List<IntPtr> ConfigEntries = new List<IntPtr>();     // CConfigListEntry*
        internal readonly CAlarmList* Alarms;

        private NativeDoc(ccToolApp* app)
        {
            App = app;
            Ptr = NativeHeap.New<CFCAdminDoc>(this);
            NativeHeap.Alias(Ptr, SECURITY_OFFSET);
            NativeHeap.Alias(Ptr, BLOCKLIST_OFFSET);
            NativeHeap.Register((byte*)Ptr + USERDEFS_OFFSET, UserDefinitions);
            NativeHeap.Alias(Ptr, CONFIG_LIST_OFFSET);
            // The alarm storage is known by number: its place in the list of documents.
            lock (_storages)
            {
                _storages.Add(this);
                *(int*)((byte*)Ptr + ALARM_STORAGE_OFFSET) = _storages.Count;
            }
            Alarms = NativeHeap.New<CAlarmList>(this);
            Ptr->alarmStorage.alarmList = Alarms;
            // The document starts at the application's security level.
            if (app != null) *((byte*)Ptr + SECURITY_OFFSET + 60) = *((byte*)app + 200 + 60);
        }

        internal static CFCAdminDoc* Create(ccToolApp* app)
        {
            return new NativeDoc(app).Ptr;
        }

        internal static NativeDoc FromStorage(int storage)
        {
            lock (_storages) return storage > 0 && storage <= _storages.Count ? _storages[storage - 1] : null;
        }

        internal static NativeDoc Of(void* p)
        {
            return NativeHeap.Get<NativeDoc>(p);
        }

        internal DeviceState State
        {
            get { return (DeviceState)(*(int*)((byte*)Ptr + STATE_OFFSET)); }
            set { *(int*)((byte*)Ptr + STATE_OFFSET) = (int)value; }
        }

        internal byte SecurityLevel
        {
            get { return *((byte*)Ptr + SECURITY_OFFSET + 60); }
            set { *((byte*)Ptr + SECURITY_OFFSET + 60) = value; }
        }

        /// <summary>Replaces the blocks and keeps the count where the block list wrapper reads it.</summary>
        internal void SetBlocks(IEnumerable<NativeBlock> blocks)
        {
            foreach (NativeBlock block in Blocks) FreeBlock(block);
            Blocks.Clear();
            Blocks.AddRange(blocks);
            UpdateCount();
        }

        internal void UpdateCount()
        {
            *(int*)((byte*)Ptr + BLOCKLIST_OFFSET + 16) = Blocks.Count;
        }

        internal NativeBlock FindBlock(int number)
        {
            return Blocks.Find(b => b.Number == number);
        }

        internal NativeBlock FindBlock(string name)
        {
            return Blocks.Find(b => string.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        internal bool RemoveBlock(NativeBlock block)
        {
            if (block == null || !Blocks.Contains(block)) return false;
            block.State(ConfigType.File).Assigned = false;
            block.State(ConfigType.File).Visible = false;
            Modified = true;
            return true;
        }

        private static void FreeBlock(NativeBlock block)
        {
            foreach (NativePort port in block.Inputs) NativeHeap.Free(port.Ptr);
            foreach (NativePort port in block.Outputs) NativeHeap.Free(port.Ptr);
            NativeHeap.Free(block.Ptr);
        }

        /// <summary>Copies every block's settings of one configuration onto another.</summary>
        internal void CopyConfiguration(ConfigType from, ConfigType to)
        {
            foreach (NativeBlock block in Blocks) block.CopyState(from, to);
        }
    }
}
