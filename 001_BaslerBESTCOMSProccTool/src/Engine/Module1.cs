using System;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool;
using Basler.BESTCOMSPro.ccTool.Engine;

/// <summary>
/// The engine functions the managed wrappers call, under the names they call them by (the native
/// ones are in Module1*.cs, left out of the build): each does its work on the engine's managed
/// model (Engine/*.cs).
/// </summary>
internal partial class Module1
{
    #region Memory

    internal static unsafe void* @new(uint size)
    {
        IntPtr p = Marshal.AllocHGlobal((int)size);
        for (int i = 0; i < size; i++) ((byte*)p)[i] = 0;
        return (void*)p;
    }

    internal static unsafe void ___CxxCallUnwindDelDtor(delegate*<void*, void> destructor, void* memory)
    {
        destructor(memory);
    }

    internal static unsafe void FreeGcRootHandleA(void* handle) { FreeHandle(handle); }
    internal static unsafe void FreeObserverRoot(void* handle) { FreeHandle(handle); }
    internal static unsafe void FreeApplicationInfoRoot(void* handle) { FreeHandle(handle); }

    /// <summary>A GC root handle keeps its GCHandle as a 4-byte int at offset 0.</summary>
    private static unsafe void FreeHandle(void* handle)
    {
        int value = *(int*)handle;
        if (value != 0)
        {
            GCHandle.FromIntPtr((IntPtr)value).Free();
            *(int*)handle = 0;
        }
    }

    internal static unsafe void AssignProductInfo(void* left, void* right)
    {
        Buffer.MemoryCopy(right, left, 256, 256);
    }

    /// <summary>The bits of a 32-bit word read as a float.</summary>
    internal static float WordBitsAsFloat(uint value)
    {
        return BitConverter.ToSingle(BitConverter.GetBytes(value), 0);
    }

    internal static unsafe CEngineerUnits* ConstructEngineerUnits(CEngineerUnits* units)
    {
        units->Scale = 1f;
        return units;
    }

    #endregion

    #region Settings document

    private static unsafe NativeDoc Doc(CFCAdminDoc* doc) { return NativeDoc.Of(doc); }

    internal static unsafe int AdminDocCheckClose(CFCAdminDoc* doc) { return Doc(doc).CheckClose() ? 1 : 0; }
    internal static unsafe void AdminDocClose(CFCAdminDoc* doc) { Doc(doc).Close(); }
    internal static unsafe int AdminDocSave(CFCAdminDoc* doc) { return Doc(doc).Save() ? 1 : 0; }
    internal static unsafe int AdminDocSaveAs(CFCAdminDoc* doc) { return Doc(doc).SaveAs() ? 1 : 0; }
    internal static unsafe void AdminDocSetModifiedFlag(CFCAdminDoc* doc, int modified) { if (Doc(doc) != null) Doc(doc).Modified = modified != 0; }
    internal static unsafe int AdminDocCopyRamToFile(CFCAdminDoc* doc, int prompt) { return Doc(doc).Copy(ConfigType.RAM, ConfigType.File) ? 1 : 0; }
    internal static unsafe int AdminDocCopyFlashToFile(CFCAdminDoc* doc) { return Doc(doc).Copy(ConfigType.FLASH, ConfigType.File) ? 1 : 0; }
    internal static unsafe int AdminDocCopyFlashToRam(CFCAdminDoc* doc) { return Doc(doc).Copy(ConfigType.FLASH, ConfigType.RAM) ? 1 : 0; }
    internal static unsafe int AdminDocCopyRamToFlash(CFCAdminDoc* doc, int prompt) { return Doc(doc).Copy(ConfigType.RAM, ConfigType.FLASH) ? 1 : 0; }
    internal static unsafe int AdminDocCopyFileToRam(CFCAdminDoc* doc) { return Doc(doc).Copy(ConfigType.File, ConfigType.RAM) ? 1 : 0; }
    internal static unsafe void AdminDocResetConfiguration(CFCAdminDoc* doc) { Doc(doc).Reset(); }
    internal static unsafe void AdminDocRemoveBlock(CFCAdminDoc* doc, CProgramBlock* block) { Doc(doc).RemoveBlock(NativeHeap.Get<NativeBlock>(block)); }

    /// <summary>Asks the device for a controller state; the state it then reports is returned.</summary>
    internal static unsafe int AdminDocRequestControllerState(CFCAdminDoc* doc, int current, int requested)
    {
        Doc(doc).State = Doc(doc).RequestState((DeviceState)requested);
        return (int)Doc(doc).State;
    }

    /// <summary>Tools > Set Security Level of a document: the application's level dialog (heg), then the document takes that level.</summary>
    internal static unsafe void dsu(CFCAdminDoc* doc)
    {
        if (Doc(doc).App != null) heg(Doc(doc).App);
        dst(doc);
    }

    /// <summary>The document takes the application's security level.</summary>
    internal static unsafe void dst(CFCAdminDoc* doc)
    {
        if (Doc(doc).App != null) Doc(doc).SecurityLevel = *((byte*)Doc(doc).App + 200 + 60);
    }

    /// <summary>
    /// Controller > Set State: the user chooses a state; one other than the current state and than
    /// download mode (which the native dialog's OK never sends) is asked for and the result told.
    /// </summary>
    internal static unsafe void AdminDocSetControllerState(CFCAdminDoc* doc)
    {
        int current = (int)Doc(doc).State;
        int chosen = StateDialog.Choose(current);
        if (chosen > 0 && chosen != current && chosen != 7) AdminDocNotifyStateChanged(doc, AdminDocRequestControllerState(doc, current, chosen));
    }

    /// <summary>The document's new controller state is told to the views.</summary>
    internal static unsafe void AdminDocNotifyStateChanged(CFCAdminDoc* doc, int state)
    {
        if (Doc(doc).StateChanged != null) Doc(doc).StateChanged((DeviceState)state);
    }

    /// <summary>Save Current State: what the screens wrote to the controller's RAM is saved to its Flash, as Save RAM to Flash does.</summary>
    internal static unsafe void AdminDocSaveControllerState(CFCAdminDoc* doc) { AdminDocCopyRamToFlash(doc, 0); }
    internal static unsafe void dtm(CFCAdminDoc* doc) { Doc(doc).Modified = true; }

    /// <summary>
    /// The controller state task's pass: the device's state is read and, when it differs from the document's (NotConnected
    /// when the device does not answer), taken and told; then the device's attentions are read and how many have records told.
    /// </summary>
    internal static unsafe void AdminDocPollStateAndAttentions(CFCAdminDoc* doc)
    {
        NativeDoc d = Doc(doc);
        DeviceState state = d.ReadState();
        if (state != d.State) { d.State = state; AdminDocNotifyStateChanged(doc, (int)state); }
        int count = d.UpdateAttentions();
        if (d.NewEvents != null) d.NewEvents(count);
    }
    // The native engine's legacy firmware upload is not in the repo: this call changes nothing.
    internal static unsafe void AdminDocLegacyFirmwareUpload(CFCAdminDoc* doc) { }
    internal static unsafe void AdminDocCompactUserArea(CFCAdminDoc* doc) { Doc(doc).CompactUserArea(); }

    /// <summary>A block's data changed (the SSE task stopped or lost its block): the views show the document again.</summary>
    internal static unsafe void AdminDocBlockDataChanged(CFCAdminDoc* doc, ushort blockNumber, int refresh)
    {
        if (refresh != 0 && Doc(doc).RefreshDisplay != null) Doc(doc).RefreshDisplay();
    }

    internal static unsafe void AdminDocExportUserDefinitions(CFCAdminDoc* doc) { Doc(doc).ExportUserDefinitions(); }
    internal static unsafe void AdminDocImportUserDefinitions(CFCAdminDoc* doc) { Doc(doc).ImportUserDefinitions(); }
    internal static unsafe void AdminDocImportUserDescriptions(CFCAdminDoc* doc) { Doc(doc).ImportUserDescriptions(); }
    internal static unsafe void AdminDocExportUserDescriptions(CFCAdminDoc* doc) { Doc(doc).ExportUserDescriptions(); }
    internal static unsafe void AdminDocSaveInputAssignments(CFCAdminDoc* doc) { Doc(doc).SaveInputAssignments(); }
    internal static unsafe void AdminDocImportNewInputAssignments(CFCAdminDoc* doc) { Doc(doc).ImportInputAssignments(true); }
    internal static unsafe void AdminDocImportInputAssignments(CFCAdminDoc* doc) { Doc(doc).ImportInputAssignments(false); }

    #endregion

    #region Blocks and ports

    private static unsafe NativeBlock Block(CProgramBlock* block) { return NativeHeap.Get<NativeBlock>(block); }
    private static unsafe NativePort Port(void* port) { return NativeHeap.Get<NativePort>(port); }

    internal static unsafe CProgramBlockInput* ProgramBlockGetInput(CProgramBlock* block, int number)
    {
        NativePort port = Block(block).Port(number, PortType.Input);
        return port == null ? null : (CProgramBlockInput*)port.Ptr;
    }

    internal static unsafe CProgramBlockOutput* ProgramBlockGetOutput(CProgramBlock* block, int number)
    {
        NativePort port = Block(block).Port(number, PortType.Output);
        return port == null ? null : (CProgramBlockOutput*)port.Ptr;
    }

    /// <summary>The number of the index-th output (counting from 1), or 0 when there is none.</summary>
    internal static unsafe int ProgramBlockGetOutputNumber(CProgramBlock* block, int index, int hidden)
    {
        NativeBlock model = Block(block);
        return index >= 1 && index <= model.Outputs.Count ? model.Outputs[index - 1].Number : 0;
    }

    internal static unsafe ushort ProgramBlockGetExecutionStrategy(CProgramBlock* block, ConfigurationTypeLegacy config, int unused)
    {
        return Block(block).State((ConfigType)(int)config).ExecutionStrategy;
    }

    internal static unsafe void ProgramBlockSetExecutionStrategy(CProgramBlock* block, ConfigurationTypeLegacy config, ushort strategy)
    {
        Block(block).State((ConfigType)(int)config).ExecutionStrategy = strategy;
    }

    /// <summary>Clears the input's assignment in the configuration.</summary>
    internal static unsafe void ProgramBlockInputClearAssignment(CProgramBlockInput* input, ConfigurationTypeLegacy config)
    {
        PortState state = Port(input).State((ConfigType)(int)config);
        state.Assigned = false;
        state.SourceBlock = state.SourcePort = -1;
    }

    internal static unsafe int ProgramBlockInputIsAssigned(CProgramBlockInput* input, ConfigurationTypeLegacy config, int a, int b)
    {
        return Port(input).State((ConfigType)(int)config).Assigned ? 1 : 0;
    }

    /// <summary>The input is assigned to another block's output (not to a constant).</summary>
    internal static unsafe int ProgramBlockInputIsConnected(CProgramBlockInput* input, ConfigurationTypeLegacy config)
    {
        PortState state = Port(input).State((ConfigType)(int)config);
        return state.Assigned && state.SourceBlock >= 0 ? 1 : 0;
    }

    #endregion

    #region Security and locale

    /// <summary>
    /// Tools > Set Security Level: the user chooses the level the program works at, from 1 up to the
    /// level in effect on the application (AppSecurity), which the shell sets to what the stored
    /// activation grants before it calls this; each document takes the level when made.
    /// </summary>
    internal static unsafe void heg(ccToolApp* app)
    {
        byte* level = (byte*)app + 200 + 60;
        byte highest = Math.Max((byte)1, *level);
        using (var form = new System.Windows.Forms.Form { Text = "Set Security Level", ClientSize = new System.Drawing.Size(260, 90),
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false,
            ShowInTaskbar = false, StartPosition = System.Windows.Forms.FormStartPosition.CenterParent })
        {
            var choice = new System.Windows.Forms.NumericUpDown { Name = "uiLevel", Minimum = 1, Maximum = highest, Value = highest,
                Location = new System.Drawing.Point(130, 12), Width = 60 };
            var ok = new System.Windows.Forms.Button { Text = "OK", DialogResult = System.Windows.Forms.DialogResult.OK, Location = new System.Drawing.Point(92, 52) };
            var cancel = new System.Windows.Forms.Button { Text = "Cancel", DialogResult = System.Windows.Forms.DialogResult.Cancel, Location = new System.Drawing.Point(174, 52) };
            form.Controls.AddRange(new System.Windows.Forms.Control[] {
                new System.Windows.Forms.Label { Text = "Security level (1 - " + highest + "):", Location = new System.Drawing.Point(12, 15), AutoSize = true },
                choice, ok, cancel });
            form.AcceptButton = ok;
            form.CancelButton = cancel;
            if (form.ShowDialog() == System.Windows.Forms.DialogResult.OK) *level = (byte)choice.Value;
        }
    }

    internal static unsafe void AppSetLocale(ccToolApp* app, uint lcid)
    {
        NativeHeap.Get<NativeApp>(app).Locale = (int)lcid;
    }

    #endregion
}

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The same engine functions, under the name the App files call them by.</summary>
    internal class Module1 : global::Module1 { }
}

/// <summary>User definitions, alarms and dates of the engine.</summary>
internal partial class Module1
{
    /// <summary>A user definition list: its entries as a managed list of CUserDefsEntry blocks.</summary>
    internal static unsafe CUserDefs* CopyUserDefs(CUserDefs* target, CUserDefs* source)
    {
        System.Collections.Generic.List<System.IntPtr> entries = new System.Collections.Generic.List<System.IntPtr>();
        System.Collections.Generic.List<System.IntPtr> from = NativeHeap.Get<System.Collections.Generic.List<System.IntPtr>>(source);
        if (from != null) entries.AddRange(from);
        CUserDefs* list = target != null && NativeHeap.Get<object>(target) != null ? target : NativeHeap.New<CUserDefs>(entries);
        if (list == target && target != null)
        {
            System.Collections.Generic.List<System.IntPtr> mine = NativeHeap.Get<System.Collections.Generic.List<System.IntPtr>>(target);
            mine.Clear();
            mine.AddRange(entries);
        }
        return list;
    }

    /// <summary>A block's or port's list: the source's entries at the positions its selection (a list of positions) holds.</summary>
    internal static unsafe CUserDefs* CopyUserDefs(CUserDefs* target, CUserDefs* source, CWordArray* selection)
    {
        CUserDefs* list = CopyUserDefs(target, source);
        System.Collections.Generic.List<System.IntPtr> entries = NativeHeap.Get<System.Collections.Generic.List<System.IntPtr>>(list);
        System.Collections.Generic.List<System.IntPtr> all = new System.Collections.Generic.List<System.IntPtr>(entries);
        entries.Clear();
        foreach (short position in NativeHeap.Get<System.Collections.Generic.List<short>>(selection))
            if (position >= 0 && position < all.Count) entries.Add(all[position]);
        return list;
    }

    /// <summary>A new user definition entry with this name and description.</summary>
    internal static unsafe CUserDefsEntry* NewUserDefinition(string name, string description)
    {
        CUserDefsEntry* entry = (CUserDefsEntry*)@new((uint)sizeof(CUserDefsEntry));
        Copy(name, entry->name, 63);
        Copy(description, entry->description, 159);
        return entry;
    }

    private static unsafe void Copy(string text, char* target, int max)
    {
        int i = 0;
        for (; text != null && i < text.Length && i < max; i++) target[i] = text[i];
        target[i] = '\0';
    }

    internal static unsafe void OperatorDelete(void* userDefs) { NativeHeap.Free(userDefs); }

    internal static unsafe int UserDefsCount(CUserDefs* userDefs)
    {
        System.Collections.Generic.List<System.IntPtr> entries = NativeHeap.Get<System.Collections.Generic.List<System.IntPtr>>(userDefs);
        return entries == null ? 0 : entries.Count;
    }

    internal static unsafe CUserDefsEntry* UserDefsGetAt(CUserDefs* userDefs, int index)
    {
        return (CUserDefsEntry*)NativeHeap.Get<System.Collections.Generic.List<System.IntPtr>>(userDefs)[index];
    }

    internal static unsafe int OleDateTimeGetYear(ATL.COleDateTime* time) { return Date(time).Year; }
    internal static unsafe int OleDateTimeGetMonth(ATL.COleDateTime* time) { return Date(time).Month; }
    internal static unsafe int OleDateTimeGetDay(ATL.COleDateTime* time) { return Date(time).Day; }
    internal static unsafe int OleDateTimeGetHour(ATL.COleDateTime* time) { return Date(time).Hour; }
    internal static unsafe int OleDateTimeGetMinute(ATL.COleDateTime* time) { return Date(time).Minute; }
    internal static unsafe int OleDateTimeGetSecond(ATL.COleDateTime* time) { return Date(time).Second; }

    /// <summary>An OLE date: the double at offset 0.</summary>
    private static unsafe DateTime Date(ATL.COleDateTime* time) { return DateTime.FromOADate(*(double*)time); }
}

/// <summary>Alarm structures and the other lists of the document.</summary>
internal partial class Module1
{
    private const int SET_TIMES = 256, CLEAR_TIMES = 2304, DESCRIPTIONS = 4608, DESCRIPTION_SIZE = 112;

    internal static unsafe void AlarmClearHistory(CAlarm* alarm)
    {
        for (int bit = 0; bit < CAlarm.MAX_BITS; bit++)
        {
            alarm->status[bit] = 0;
            *(CTimeMSec*)((byte*)alarm + SET_TIMES + 64 * bit) = default(CTimeMSec);
            *(CTimeMSec*)((byte*)alarm + CLEAR_TIMES + 64 * bit) = default(CTimeMSec);
        }
    }

    internal static unsafe void* AlarmGetSetTime(CAlarm* alarm, int bit) { return Time((byte*)alarm + SET_TIMES + 64 * bit); }

    internal static unsafe void* AlarmGetClearTime(CAlarm* alarm, int bit) { return Time((byte*)alarm + CLEAR_TIMES + 64 * bit); }

    /// <summary>An alarm's time, or null while it is unset (0): an active alarm has no clear time.</summary>
    private static unsafe void* Time(byte* time) { return ((CTimeMSec*)time)->m_dt == 0 ? null : time; }

    internal static unsafe uint AlarmDescriptionStart(CAlarm* alarm) { return alarm->descriptionStart; }

    internal static unsafe int AlarmDescriptionSize(CAlarm* alarm) { return alarm->descriptionSize; }

    internal static unsafe AlarmStatus AlarmGetStatus(CAlarm* alarm, int bit) { return (AlarmStatus)alarm->status[bit]; }

    internal static unsafe void AlarmSetStatus(CAlarm* alarm, int bit, AlarmStatus status) { alarm->status[bit] = (byte)status; }

    internal static unsafe AlarmStatus AlarmGetLogStatus(CAlarm* alarm, int bit) { return (AlarmStatus)alarm->logStatus[bit]; }

    internal static unsafe void AlarmSetLogStatus(CAlarm* alarm, int bit, AlarmStatus status) { alarm->logStatus[bit] = (byte)status; }

    /// <summary>The text describing a bit of the alarm.</summary>
    internal static unsafe string AlarmDescription(CAlarm* alarm, int bit)
    {
        return new string((char*)((byte*)alarm + DESCRIPTIONS + DESCRIPTION_SIZE * bit));
    }

    /// <summary>The index-th alarm structure of the document whose alarm storage number is given.</summary>
    internal static unsafe CAlarm* AlarmListGetAt(int storage, int index)
    {
        NativeDoc doc = NativeDoc.FromStorage(storage);
        return doc == null || index < 0 || index >= doc.Alarms->items ? null : &doc.Alarms->pAlarms[index];
    }

    /// <summary>Starts a parse of the device log: the logged states start from clear.</summary>
    internal static unsafe void AlarmListResetLogStatus(int storage)
    {
        NativeDoc doc = NativeDoc.FromStorage(storage);
        if (doc == null) return;
        for (int i = 0; i < doc.Alarms->items; i++)
            for (int bit = 0; bit < CAlarm.MAX_BITS; bit++) doc.Alarms->pAlarms[i].logStatus[bit] = 0;
    }

    /// <summary>The y position of a channel's zero: its origin, moved by its centre value.</summary>
    internal static unsafe int ChannelZeroY(CChannelData* channel)
    {
        int originY = *(int*)((byte*)channel + 0x24);
        float center = *(float*)((byte*)channel + 0x28);
        return originY + (int)center;
    }

    /// <summary>The index-th entry of the document's configuration list.</summary>
    internal static unsafe CConfigListEntry* ConfigListGetEntry(CConfigList* list, int index)
    {
        NativeDoc doc = NativeHeap.Get<NativeDoc>(list);
        return doc == null || index < 0 || index >= doc.ConfigEntries.Count ? null : (CConfigListEntry*)doc.ConfigEntries[index];
    }
}
