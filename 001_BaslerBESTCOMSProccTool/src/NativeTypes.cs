using System;
using System.Runtime.InteropServices;

// Types of the native C++/MFC engine (ccToolApp, CFCAdminDoc, CProgramBlock, ...), which is not
// in the repo. The wrapper classes keep their pointers to them; the managed engine (Engine/*.cs)
// allocates each object as a zeroed block of unmanaged memory, keeps the managed model it stands
// for, and writes the fields the wrappers read (named fields below, raw offsets in the wrappers).

[StructLayout(LayoutKind.Sequential, Size = 1024)] public struct ccToolApp { }
[StructLayout(LayoutKind.Explicit, Size = 4096)] public unsafe struct CFCAdminDoc
{
    [FieldOffset(2048)] public EditCCState m_nEditCCState;
    [FieldOffset(2052)] public uint activeVersion;
    [FieldOffset(2056)] public int configListLength;
    [FieldOffset(2060)] public float fPageHeight;
    [FieldOffset(2064)] public float fPageWidth;
    [FieldOffset(2068)] public int pConfiguration;
    [FieldOffset(2072)] public CAddressList m_AddressList;
    [FieldOffset(2088)] public CFileInfo m_ledReleaseNotesFetchFileInfo;
    [FieldOffset(2104)] public CAlarmStorage alarmStorage;
    /// <summary>Asks the engine to read the attention states from the device.</summary>
    public void UpdateAttentionsFromDevice() { fixed (CFCAdminDoc* doc = &this) Basler.BESTCOMSPro.ccTool.Engine.NativeDoc.Of(doc)?.UpdateAttentions(); }
}
[StructLayout(LayoutKind.Explicit, Size = 256)] public unsafe struct CSecurity
{
    [FieldOffset(60)] public byte m_SecurityLevel;
    [FieldOffset(164)] public int m_nControllerID;
    [FieldOffset(200)] public CLicensing licensing;
}
[StructLayout(LayoutKind.Sequential, Size = 1024)] public struct CBlockList { }
[StructLayout(LayoutKind.Explicit, Size = 1024)] public unsafe struct CProgramBlock
{
    [FieldOffset(512)] public ushort m_iBlockType;
    [FieldOffset(516)] public ushort m_usAttentionType;
    [FieldOffset(520)] public short nMaxEsPerCycle;
    [FieldOffset(524)] public CAttnInfo* pAttnBlk;
}
[StructLayout(LayoutKind.Explicit, Size = 256)] public unsafe struct CProgramBlockIO
{
    [FieldOffset(204)] public int HiddenPort;
    [FieldOffset(208)] public int horizontalLine;
    [FieldOffset(212)] public int verticalLine;
    [FieldOffset(216)] public byte chUIntValue;
    [FieldOffset(240)] public CLegValue leg;
}
[StructLayout(LayoutKind.Explicit, Size = 256)] public unsafe struct CProgramBlockInput
{
    [FieldOffset(204)] public int HiddenPort;
    [FieldOffset(208)] public int horizontalLine;
    [FieldOffset(212)] public int verticalLine;
    [FieldOffset(216)] public byte chUIntValue;
    [FieldOffset(240)] public CLegValue leg;
}
[StructLayout(LayoutKind.Explicit, Size = 256)] public unsafe struct CProgramBlockOutput
{
    [FieldOffset(204)] public int HiddenPort;
    [FieldOffset(208)] public int horizontalLine;
    [FieldOffset(212)] public int verticalLine;
    [FieldOffset(216)] public byte chUIntValue;
    [FieldOffset(240)] public CLegValue leg;
}
[StructLayout(LayoutKind.Sequential, Size = 64)] public unsafe struct CEngineerUnits
{
    public float Scale;
    public int Offset;
    public byte Precision;
}
/// <summary>A number read or set on a port: the integer at 4, the same number as a float at 8.</summary>
[StructLayout(LayoutKind.Explicit, Size = 16)] public unsafe struct CNumberIO
{
    [FieldOffset(4)] public int _integer;
    [FieldOffset(8)] public float _number;

    public CNumberIO(uint value) { _integer = (int)value; _number = value; }
    public CNumberIO(int value) { _integer = value; _number = value; }
    public CNumberIO(float value) { _integer = (int)value; _number = value; }
}
[StructLayout(LayoutKind.Sequential, Size = 64)] public struct CWordArray { }
[StructLayout(LayoutKind.Sequential, Size = 64)] public struct CObList { }
[StructLayout(LayoutKind.Sequential, Size = 64)] public unsafe struct CObArray
{
    public int* pData;
    public int nUpperBound;
}
/// <summary>A time as seconds since 1970 (UTC).</summary>
[StructLayout(LayoutKind.Sequential, Size = 64)] public struct CTime { public long m_time; }
[StructLayout(LayoutKind.Sequential, Size = 64)] public unsafe struct CTimeMSec
{
    public double m_dt;
    public int m_status;
    public uint FmsecFrac;
    public DateTime ToDateTime() { return DateTime.FromOADate(m_dt).AddMilliseconds(FmsecFrac); }
    public CTimeMSec GetControllerDateTime() { return this; }
    public uint controllerId;
    public uint GetControllerID() { return controllerId; }
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public struct CUserDefs { }
/// <summary>A user definition: its selection flag, name and description (zero-ended text).</summary>
[StructLayout(LayoutKind.Sequential, Size = 512)] public unsafe struct CUserDefsEntry
{
    public int nSelectedFlag;
    public fixed char name[64];
    public fixed char description[160];
}
/// <summary>
/// An alarm structure of the device: its bits, each with a state (and a state as last logged),
/// its set and clear times (CTimeMSec at 256 + 64 * bit, 2304 + 64 * bit) and its description
/// (text at 4608 + 112 * bit).
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 8192)] public unsafe struct CAlarm
{
    public const int MAX_BITS = 32;
    [FieldOffset(0)] public int FnumBits;
    [FieldOffset(4)] public byte FSecurityLevel;
    [FieldOffset(8)] public int structureId;
    [FieldOffset(12)] public uint descriptionStart;
    [FieldOffset(16)] public int descriptionSize;
    [FieldOffset(32)] public fixed byte status[MAX_BITS];
    [FieldOffset(64)] public fixed byte logStatus[MAX_BITS];
    [FieldOffset(96)] public fixed char source[64];
}
/// <summary>The alarm structures of the device; an alarm is found by its structure id.</summary>
[StructLayout(LayoutKind.Sequential, Size = 256)] public unsafe struct CAlarmList
{
    public int items;
    public CAlarm* pAlarms;
    public CAlarm* getAlarmAt(int index) { return index >= 0 && index < items ? &pAlarms[index] : null; }
    public CAlarm* find(int alarmID)
    {
        for (int i = 0; i < items; i++) if (pAlarms[i].structureId == alarmID) return &pAlarms[i];
        return null;
    }
    public void setAlarm(int alarmID, int bitNumber, CTimeMSec* logTime) { mark(alarmID, bitNumber, logTime, (byte)AlarmStatus.Alarm, 256); }
    public void clearAlarm(int alarmID, int bitNumber, CTimeMSec* logTime) { mark(alarmID, bitNumber, logTime, (byte)AlarmStatus.ClearAfterAlarm, 2304); }
    private void mark(int alarmID, int bitNumber, CTimeMSec* logTime, byte state, int timeOffset)
    {
        CAlarm* alarm = find(alarmID);
        if (alarm == null || bitNumber < 0 || bitNumber >= CAlarm.MAX_BITS) return;
        alarm->status[bitNumber] = state;
        if (logTime != null) *(CTimeMSec*)((byte*)alarm + timeOffset + 64 * bitNumber) = *logTime;
    }
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public unsafe struct CAttnInfo
{
    public int byBusy;
    public int m_attentionStatus;
    public int m_bBusy;
    public int m_nDataEnd;
    public int m_nDataStart;
    public int m_nHeaderEnd;
    public int m_nHeaderStart;
    public int m_nModuleByteUsed;
    public int m_nTotalByteUsed;
    public ushort m_usBlockNumber;
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public struct CSubject { }
[StructLayout(LayoutKind.Sequential, Size = 1024)] public unsafe struct CEventDoc
{
    public int m_BlockTriggeredBy;
    public EventDataType m_ddbEventType;
    public CTimeMSec m_eventTime;
    public float m_fDigitalPointTime;
    public float m_fHorizontalScaleFactor;
    public int m_iActiveScale;
    public int m_iNumberOfChannels;
    public int m_iNumberOfSamples;
    public int m_iPreTriggerPoints;
    public CChannelData* m_pChannels;
    public uint GetNumberOfSamples() { return (uint)m_iNumberOfSamples; }
    public uint GetPreTriggerPointCount() { return (uint)m_iPreTriggerPoints; }
}
[StructLayout(LayoutKind.Sequential, Size = 1024)] public unsafe struct CBodeEventDoc
{
    public int EventType;
    public float TriggerInterval;
    public int m_bAutoCalcFreq;
    public int m_bAutoCalcGain;
    public int m_bAutoCalcPhase;
    public double m_dFreqStartVal;
    public double m_dGainUnitPerInc;
    public double m_dPhaseUnitPerInc;
    public CTimeMSec m_eventTime;
    public float m_fMaxFreq;
    public float m_fMinFreq;
    public int m_iNumberOfChannels;
    public int m_nGainStartVal;
    public int m_nHorzPixPerInc;
    public int m_nMaxGain;
    public int m_nMaxPhase;
    public int m_nMinGain;
    public int m_nMinPhase;
    public int m_nPhaseStartVal;
    public int m_nVertPixPerInc;
    public int m_iNumberOfSamples;
    public int m_iPreSamples;
    public CBodeChannelData* m_pChannels;
    public int EventCheckClose() { return 1; }
    public int GetNumSamples() { return m_iNumberOfSamples; }
    public int GetPreSamples() { return m_iPreSamples; }
}
/// <summary>
/// A recorded channel: its samples, its origin, centre, minimum and maximum at 0x24 to 0x30,
/// and its name and the block output it records.
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 512)] public unsafe struct CChannelData
{
    [FieldOffset(0)] public float* m_fData;
    [FieldOffset(8)] public int m_iNumberOfSamples;
    [FieldOffset(64)] public fixed char m_name[64];
    [FieldOffset(192)] public fixed char m_blockName[64];
    [FieldOffset(320)] public fixed char m_outputName[64];
}
/// <summary>A Bode channel starts as a recorded channel.</summary>
[StructLayout(LayoutKind.Sequential, Size = 1024)] public struct CBodeChannelData { public CChannelData channel; }
[StructLayout(LayoutKind.Sequential, Size = 1024)] public unsafe struct CDrawView
{
    public int BAutoScroll;
    public int BDisplayedInitValues;
    public int BDynamicEdit;
    public int BEngineeringUnits;
    public int BPanMode;
    public int CanvasHeight;
    public int CanvasWidth;
    public float FZoomFactor;
    public int NDisplayUserDscMode;
    public float PageHeight;
    public float PageWidth;
    public int ScrollX;
    public int ScrollY;
    public int YAutoScroll;
    public int bDynamicEdit;
    public int bEngineeringUnits;
    public bool bLastPageScaling;
    public CDorFlags dorFlags;
    public float fLastPageScaleFactor;
    public int iSelectedCount;
    public int startPortNumber;
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public unsafe struct CViewLayout
{
    public ushort m_usNumEntries;
    public int m_iBridgeNum;
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public unsafe struct CConfigListEntry
{
    public short eStructureType;
    public int iFixed;
    public int ulCommandCode;
}
/// <summary>A table of the device: its start address at 8, end address at 12, and its name.</summary>
[StructLayout(LayoutKind.Explicit, Size = 256)] public unsafe struct CAddressListEntry { [FieldOffset(16)] public fixed char name[64]; }
[StructLayout(LayoutKind.Sequential, Size = 256)] public unsafe struct CUserAreaCommentInfo
{
    public int wCommentId;
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public unsafe struct CUserAreaCommentInfoTable
{
    public int nAreaCommentCountFull;
    public CUserAreaCommentInfo* pComments;
}
[StructLayout(LayoutKind.Sequential, Size = 256)] public struct CFlashSaveInfo { }

namespace ATL { [StructLayout(LayoutKind.Sequential, Size = 16)] public struct COleDateTime { } }

/// <summary>Configuration numbers of the engine; the same numbers as Utilities.ConfigType.</summary>
public enum ConfigurationTypeLegacy { Normal_Configuration = 0, Online_Configuration = 1, Flash_Configuration = 2 }

/// <summary>Message box results, as the Win32 IDxxx codes.</summary>
public enum DlgResult { IDOK = 1, IDCANCEL = 2, IDABORT = 3, IDRETRY = 4, IDIGNORE = 5, IDYES = 6, IDNO = 7 }

/// <summary>How user descriptions show in the diagram.</summary>
public enum ViewUserDscMode { None = 0 }

/// <summary>State of one alarm bit in the engine's alarm list, numbered as App.AlarmState (the alarm log's entries take it as their state).</summary>
public enum AlarmStatus { Clear = 0, ClearAfterAlarm = 1, Alarm = 3 }

/// <summary>Kinds of data an event document holds; the same numbers as App.EventType.</summary>
public enum EventDataType { POST_EVNT_HD = 0x5345 /* an SSE (frequency response) record, as ScreenLibrary (014) reads it */ }

[StructLayout(LayoutKind.Sequential)] public unsafe struct CAddressList
{
    public int m_belEntries;
    public CAddressListEntry* m_pEntries;
    public CAddressListEntry* FindIndex(int index) { return index >= 0 && index < m_belEntries ? &m_pEntries[index] : null; }
}
[StructLayout(LayoutKind.Sequential)] public struct CFileInfo { public long ftLastWriteTime; }
[StructLayout(LayoutKind.Sequential)] public struct CDorFlags { public int BShowInvisibleElem; public int BHideParams; }
[StructLayout(LayoutKind.Sequential)] public struct CLegValue { public CNumberIO val; }
/// <summary>The purchased-block flags of the security part; a purchase is recorded against the block's bit.</summary>
[StructLayout(LayoutKind.Sequential, Size = 64)] public unsafe struct CLicensing
{
    public fixed byte purchased[32];
    public void PurchaseBlock(ushort blockNumber) { fixed (byte* p = purchased) { if (blockNumber < 256) p[blockNumber >> 3] |= (byte)(1 << (blockNumber & 7)); } }
}
[StructLayout(LayoutKind.Sequential, Size = 64)] public struct CConfigList { }
[StructLayout(LayoutKind.Sequential, Size = 1024)] public struct CDocument { }
/// <summary>The settings document seen as the data source of the block tasks: a busy flag per block.</summary>
[StructLayout(LayoutKind.Explicit, Size = 4096)] public unsafe struct CDataSource
{
    [FieldOffset(3072)] public fixed byte taskStates[1024];
    public void SetBlockTaskState(ushort blockNumber, int state)
    {
        fixed (byte* states = taskStates) { if (blockNumber < 1024) states[blockNumber] = (byte)state; }
    }
}
/// <summary>Progress of a change of controller state (the edit/send cycle).</summary>
public enum EditCCState { ECCS_none = 0, ECCS_start_new = 3 }
[StructLayout(LayoutKind.Sequential)] public struct AFX_MODULE_STATE { public System.IntPtr m_hCurrentInstanceHandle; }
/// <summary>The block part of a CProgramBlock: its special-function code (as Block.SpecialFunction reads it).</summary>
[StructLayout(LayoutKind.Explicit, Size = 1024)] public struct CFCBlock { [FieldOffset(216)] public ushort blockId; }
[StructLayout(LayoutKind.Sequential)] public unsafe struct CAlarmStorage { public CAlarmList* alarmList; }
