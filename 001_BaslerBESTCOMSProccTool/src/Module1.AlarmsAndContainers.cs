internal partial class Module1
{
    /// <summary>
    /// Writes the 16-bit value at offset 0 and the pointer as 32 bits at offset 4. Offsets 2 to 3
    /// are padding and are left as they were.
    /// </summary>
    internal unsafe static std.AttnPair* dvs(std.AttnPair* b, ushort* @_Val1, CAttnInfo** @_Val2)
    {
        *(ushort*)b = *@_Val1;
        *(int*)((nint)b + 4) = (int)(nint)(*@_Val2);
        // Returns the same pointer it was given, so the call can stand in for a constructor whose
        // result is used at once. For example, with *_Val1 = 7 and a CAttnInfo at 0x2000, bytes 0
        // and 1 of the pair hold 7 and bytes 4 to 7 hold 0x2000.
        return b;
    }

    /// <summary>
    /// A null name throws an invalid-argument exception, and the string at offset 12 is left
    /// unchanged.
    /// </summary>
    internal unsafe static void CFileSetFilePath(CFile* b, char* lpszNewName)
    {
        if (lpszNewName != null)
        {
            // The name is handed to hiv together with the CStringW that sits 12 bytes into the
            // file object; no other field of the CFile is touched here.
            hiv((ATL.CStringW*)((nint)b + 12), lpszNewName);
        }
        else
        {
            // The method returns nothing, so the throw is the only sign the caller gets that the
            // name was rejected.
            AfxThrowInvalidArgException();
        }
    }

    /// <summary>
    /// This method and the next five CDocument methods, through dwh, all have empty bodies, so
    /// calling any of them reads and writes no memory.
    /// </summary>
    internal unsafe static void dvw(CDocument* b)
    {
    }

    internal unsafe static void dvx(CDocument* b)
    {
    }

    internal unsafe static void dvy(CDocument* b)
    {
    }

    internal unsafe static void dvz(CDocument* b)
    {
    }

    internal unsafe static void dwa(CDocument* b)
    {
    }

    internal unsafe static void dwh(CDocument* b)
    {
    }

    internal unsafe static void* dwq(CDocument.CDocumentAdapter* b)
    {
        // Reads the 32-bit value at offset 8 of the adapter and widens it to a pointer, so a
        // stored 0 comes back as null.
        return (void*)(nint)(*(int*)((nint)b + 8));
    }

    /// <summary>
    /// The interlocked increment gives each concurrent caller its own distinct result. Two threads
    /// that add a reference at the same moment to a count of 2 get 3 and 4, never 3 twice.
    /// </summary>
    internal unsafe static int IDocumentAddRef(ATL.IDocument* b)
    {
        // Increments the count at offset 4 atomically and returns the new value.
        return InterlockedIncrement((int*)((nint)b + 4));
    }

    /// <summary>
    /// The element count is kept at offset 8. CObArrayGetSize and CWordArrayGetSize read the same
    /// slot, and offset 4 holds the data address that dxp and dxq build on.
    /// </summary>
    internal unsafe static int CByteArrayGetSize(CByteArray* b)
    {
        return *(int*)((nint)b + 8);
    }

    /// <summary>
    /// The CWaitCursor pointer b is never read. Only the module state's field decides what hmh
    /// receives.
    /// </summary>
    internal unsafe static void dwy(CWaitCursor* b)
    {
        // Passes the module state's field at offset 4 to hmh.
        hmh(*(int*)((nint)AfxGetModuleState() + 4));
    }

    /// <summary>
    /// Same layout as CByteArrayGetSize: the count is the 32-bit field at offset 8, and CObArrayAdd
    /// reads it as the next free index.
    /// </summary>
    internal unsafe static int CObArrayGetSize(CObArray* b)
    {
        return *(int*)((nint)b + 8);
    }

    /// <summary>
    /// The body is empty, so nothing in the exception object is read or changed.
    /// </summary>
    internal unsafe static void dxa(CException* b)
    {
    }

    /// <summary>
    /// The 64-bit span is written as the object's first eight bytes, and CTimeSpanGetTimeSpan reads
    /// those same eight bytes back. The value is stored as given, with no range check.
    /// </summary>
    internal unsafe static ATL.CTimeSpan* ConstructCTimeSpan(ATL.CTimeSpan* b, long time)
    {
        *(long*)b = time;
        return b;
    }

    internal unsafe static long CTimeSpanGetTimeSpan(ATL.CTimeSpan* b)
    {
        return *(long*)b;
    }

    /// <summary>
    /// This is the count that dxp and dxq check indexes against. For a count of 0, every index
    /// given to them throws.
    /// </summary>
    internal unsafe static int CWordArrayGetSize(CWordArray* b)
    {
        return *(int*)((nint)b + 8);
    }

    internal unsafe static int CStringListIsEmpty(CStringList* b)
    {
        // Gives 1 when the count at offset 12 is zero and 0 otherwise, matching the BOOL form of
        // IsEmpty.
        return (*(int*)((nint)b + 12) == 0) ? 1 : 0;
    }

    /// <summary>
    /// Reads the same offset-12 count that CStringListIsEmpty tests, so IsEmpty gives 1 exactly
    /// when this gives 0.
    /// </summary>
    internal unsafe static int CStringListGetCount(CStringList* b)
    {
        return *(int*)((nint)b + 12);
    }

    /// <summary>
    /// The flag is a 32-bit BOOL at offset 72. Any nonzero bModified, such as 5, is stored as it is
    /// and not folded to 1, and CDocumentIsModified hands back that same stored value.
    /// </summary>
    internal unsafe static void CDocumentSetModifiedFlag(CDocument* b, int bModified)
    {
        *(int*)((nint)b + 72) = bModified;
    }

    internal unsafe static int CDocumentIsModified(CDocument* b)
    {
        return *(int*)((nint)b + 72);
    }

    /// <summary>
    /// Returns the address of the CStringW that lives 32 bytes into the document, not a copy, so a
    /// write through the result changes the document's own string.
    /// </summary>
    internal unsafe static ATL.CStringW* dxm(CDocument* b)
    {
        return (ATL.CStringW*)((nint)b + 32);
    }

    /// <summary>
    /// Stores the 64-bit time value at offset 0 as it is; nothing is converted or checked.
    /// </summary>
    internal unsafe static ATL.CTime* ConstructCTime(ATL.CTime* b, long time)
    {
        *(long*)b = time;
        return b;
    }

    /// <summary>
    /// _time64 called with a null argument only returns the current time. That return value fills
    /// the object's 64-bit field.
    /// </summary>
    internal unsafe static ATL.CTime* CTimeGetCurrentTime(ATL.CTime* b)
    {
        *(long*)b = _time64(0);
        return b;
    }

    /// <summary>
    /// Appends at the current end and returns the new element's index; for example, a count of 5
    /// places the element at index 5.
    /// </summary>
    internal unsafe static int CStringArrayAdd(CStringArray* b, ATL.CStringW* newElement)
    {
        // The count is read before hnj runs, so the index that is returned is the one handed to
        // hnj, whatever hnj then does to the count.
        int num = *(int*)((nint)b + 8);
        hnj(b, num, newElement);
        return num;
    }

    /// <summary>
    /// Returns the address of the element at nIndex; an index outside [0, count) throws. For
    /// example, with the data at 0x1000 and nIndex 3, the result is 0x1006.
    /// </summary>
    internal unsafe static ushort* dxp(CWordArray* b, int nIndex)
    {
        // Both bounds are tested against the count at offset 8. With a count of 4, indexes 0 to 3
        // pass, and 4 or -1 throw.
        if (nIndex < 0 || nIndex >= *(int*)((nint)b + 8))
        {
            AfxThrowInvalidArgException();
            // This return runs only if the throw comes back without unwinding.
            return null;
        }

        // Each element is a two-byte ushort, so nIndex * 2 bytes are added to the 32-bit data
        // address read from offset 4.
        return (ushort*)(nint)(nIndex * 2 + *(int*)((nint)b + 4));
    }

    /// <summary>
    /// Same bounds check and same address arithmetic as dxp, on the same CWordArray layout.
    /// </summary>
    internal unsafe static ushort* dxq(CWordArray* b, int nIndex)
    {
        if (nIndex < 0 || nIndex >= *(int*)((nint)b + 8))
        {
            AfxThrowInvalidArgException();
            // As in dxp, this null follows the throw.
            return null;
        }

        return (ushort*)(nint)(nIndex * 2 + *(int*)((nint)b + 4));
    }

    /// <summary>
    /// Appends newElement at the end and returns its index, the same way CStringArrayAdd does for strings.
    /// </summary>
    internal unsafe static int CObArrayAdd(CObArray* b, CObject* newElement)
    {
        // As in CStringArrayAdd, the count is captured before hnm is called, and that captured
        // value is both the slot passed to hnm and the result.
        int num = *(int*)((nint)b + 8);
        hnm(b, num, newElement);
        return num;
    }

    /// <summary>
    /// The start index 0 and count -1 are the only arguments that hnn receives besides the array.
    /// </summary>
    internal unsafe static void CDWordArrayRemoveAll(CDWordArray* b)
    {
        // Removes every element from index 0 on, which leaves the array empty.
        hnn(b, 0, -1);
    }

    internal unsafe static int dxu(CAlarmDscTable* b)
    {
        return *(int*)((nint)b + 16);
    }

    /// <summary>
    /// Returns the address of the word at offset 28, not its value. AlarmListFindTable compares
    /// tables by the word stored at that same offset.
    /// </summary>
    internal unsafe static uint* AlarmDscTableGetStart(CAlarmDscTable* b)
    {
        return (uint*)((nint)b + 28);
    }

    /// <summary>
    /// The overrides are kept in a CStringArray that begins 208 bytes into the alarm. The index
    /// chooses the slot that is handed to hnj together with the string.
    /// </summary>
    internal unsafe static void AlarmSetOverride(CAlarm* b, int index, ATL.CStringW* @override)
    {
        hnj((CStringArray*)((nint)b + 208), index, @override);
    }

    internal unsafe static void AlarmListAddAlarm(CAlarmList* b, CAlarm* alarm)
    {
        // The alarm list pointer is passed as a CObList, which means the list object begins with a
        // CObList at offset 0. The alarm is passed as a plain CObject.
        hjb((CObList*)b, (CObject*)alarm);
    }

    internal unsafe static __POSITION* AlarmListGetTableHeadPosition(CAlarmList* b)
    {
        // The tables have their own head pointer at offset 32, separate from the alarm chain's
        // head at offset 4. A null here means there are no tables, and AlarmListFindTable starts
        // its walk from this same slot.
        return *(__POSITION**)((nint)b + 32);
    }

    /// <summary>
    /// Returns the table at *pos and moves *pos on to the next node, the same way an MFC GetNext
    /// call does. A null position throws.
    /// </summary>
    internal unsafe static CAlarmDscTable* AlarmListGetNextTable(CAlarmList* b, __POSITION** pos)
    {
        // pos points at the caller's position variable, and the current node is read through that
        // indirection.
        CObList.CNode* ptr = *(CObList.CNode**)pos;
        if (ptr == null)
        {
            AfxThrowInvalidArgException();
        }

        *(int*)pos = *(int*)ptr;
        // A CObList node keeps its next link at offset 0 and its payload at offset 8. For the last
        // node the next link is null, so *pos becomes null and the caller's loop ends after this
        // table.
        return *(CAlarmDscTable**)((nint)ptr + 8);
    }

    internal unsafe static void DestroyStringMap(std.StringMapA* b)
    {
        // Each of the four map types, A to D, is destroyed by handing the map, cast to its own
        // tree type, to that tree's helper. The map overloads do no other work.
        dzy((std.StringTreeA*)b);
    }

    internal unsafe static void DestroyStringMap(std.StringMapB* b)
    {
        eac((std.StringTreeB*)b);
    }

    internal unsafe static void DestroyStringMap(std.StringMapC* b)
    {
        eag((std.StringTreeC*)b);
    }

    internal unsafe static void DestroyStringMap(std.StringMapD* b)
    {
        eak((std.StringTreeD*)b);
    }

    /// <summary>
    /// Stores a CTimeMSec pointer at index in the CPtrArray at offset 108. Only the pointer is
    /// stored, so the caller must keep the object alive.
    /// </summary>
    internal unsafe static void dyr(CAlarm* b, int index, CTimeMSec* time)
    {
        // Only the alarm's array at offset 108 is passed on, together with the index and the time
        // pointer, so other alarm fields stay as they are.
        hnu((CPtrArray*)((nint)b + 108), index, time);
    }

    /// <summary>
    /// Same as dyr, but for the array at offset 128.
    /// </summary>
    internal unsafe static void dyt(CAlarm* b, int index, CTimeMSec* time)
    {
        hnu((CPtrArray*)((nint)b + 128), index, time);
    }

    /// <summary>
    /// Returns the alarm at a zero-based position by walking the list from its head; an index at or
    /// past the stored count gives null. A negative index also gives null, because the walk reaches
    /// the end before num can equal it.
    /// </summary>
    internal unsafe static CAlarm* AlarmListGetAt(CAlarmList* b, int index)
    {
        // The result starts as null and is only overwritten by a payload read inside the loop.
        CAlarm* result = default;
        // The count at offset 12 is checked first, so an index past the end returns null without
        // walking the chain.
        if (index >= *(int*)((nint)b + 12))
        {
            return null;
        }

        // num counts the nodes visited. It starts at 0, so the head node is position 0.
        int num = 0;
        // The walk starts from the alarm chain's head at offset 4. For index 2 it visits three
        // nodes and returns the payload of the third.
        __POSITION* position = *(__POSITION**)((nint)b + 4);
        while (num <= index)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            // A null link inside the counted range means the chain is shorter than its count, and
            // that is raised as an invalid argument.
            if (position == null)
            {
                AfxThrowInvalidArgException();
                return result;
            }

            // The position moves to the next link before the payload is read, so the returned
            // pointer comes from the node just visited.
            position = *(__POSITION**)position;
            result = *(CAlarm**)((nint)ptr + 8);
            if (num == index)
            {
                return result;
            }

            num++;
        }

        // This line is reached only when the loop body never runs. That happens for a negative
        // index, because num starts at 0 and num <= index is false from the start.
        return null;
    }

    /// <summary>
    /// Walks the table list that starts at offset 32 and returns the first table whose start word,
    /// at offset 28, equals *tableStart. Null is returned when nothing matches, and also when the
    /// list is empty.
    /// </summary>
    internal unsafe static CAlarmDscTable* AlarmListFindTable(CAlarmList* b, uint* tableStart)
    {
        CAlarmDscTable* result = default;
        // The walk starts from the table head at offset 32, the same slot
        // AlarmListGetTableHeadPosition returns, and follows next links at offset 0 until one is
        // null.
        for (__POSITION* position = *(__POSITION**)((nint)b + 32); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            result = *(CAlarmDscTable**)((nint)ptr + 8);
            // The first match in list order is returned. If two tables share the same start word,
            // the one nearer the head is always the one found.
            if (*(uint*)((nint)result + 28) == *tableStart)
            {
                return result;
            }
        }

        return null;
    }

    /// <summary>
    /// Returns the zero-based position of alarm in the list, or -1 when it is absent. The match
    /// compares pointers, so only that exact object is found.
    /// </summary>
    internal unsafe static int AlarmListIndexOf(CAlarmList* b, CAlarm* alarm)
    {
        // num stays -1 unless a match is found, and num2 counts positions from 0 at the head.
        int num = -1;
        int num2 = 0;
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            // The node payload is compared as a 32-bit value, so this relies on 32-bit pointers.
            if (*(int*)((nint)ptr + 8) == (int)(nint)alarm)
            {
                // The break keeps the first match, so an alarm that appears twice in the list
                // reports its earlier position.
                num = num2;
                break;
            }

            num2++;
        }

        return num;
    }

    internal unsafe static void dzo(CAlarmList* b)
    {
        // Visits every alarm from the head in list order and passes each to dyw. An empty list
        // makes no calls, and the node's next link is read only after dyw returns.
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            dyw(*(CAlarm**)((nint)ptr + 8));
        }
    }

    internal unsafe static void dzp(CAlarmList* b)
    {
        // Same walk as dzo, but each alarm goes to dyx.
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            dyx(*(CAlarm**)((nint)ptr + 8));
        }
    }

    /// <summary>
    /// Adds up the per-alarm results of dyy over every alarm; an empty list gives 0.
    /// </summary>
    internal unsafe static int dzq(CAlarmList* b)
    {
        int num = 0;
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            // Each alarm's result is added to the running total. For three alarms that give 2, 0
            // and 5, the method returns 7.
            num = dyy(*(CAlarm**)((nint)ptr + 8)) + num;
        }

        return num;
    }

    internal unsafe static void dzr(CAlarmList* b)
    {
        // Same head-to-tail walk as dzo, but each alarm goes to dyn.
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            dyn(*(CAlarm**)((nint)ptr + 8));
        }
    }

    internal unsafe static void AlarmListResetLogStatus(CAlarmList* b)
    {
        // Same head-to-tail walk as dzo, but each alarm goes to dyp.
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            dyp(*(CAlarm**)((nint)ptr + 8));
        }
    }

    /// <summary>
    /// Sets one entry of the CPtrArray at offset 128 in the alarm at index. An out-of-range index
    /// does nothing, because AlarmListGetAt returns null for it.
    /// </summary>
    internal unsafe static void dzt(CAlarmList* b, int index, int bitNumber, CTimeMSec* time)
    {
        // index is the alarm's position in the list, and bitNumber is the slot inside that alarm's
        // array. For example, index 1 with bitNumber 3 sets slot 3 of the second alarm.
        CAlarm* ptr = AlarmListGetAt(b, index);
        if (ptr != null)
        {
            hnu((CPtrArray*)((nint)ptr + 128), bitNumber, time);
        }
    }

    /// <summary>
    /// Works like dzt but writes the CPtrArray at offset 108. These two offsets match the ones
    /// written by dyr and dyt.
    /// </summary>
    internal unsafe static void dzu(CAlarmList* b, int index, int bitNumber, CTimeMSec* time)
    {
        // Same lookup as dzt, so the index means the same here. Only the array offset differs.
        CAlarm* ptr = AlarmListGetAt(b, index);
        if (ptr != null)
        {
            hnu((CPtrArray*)((nint)ptr + 108), bitNumber, time);
        }
    }

    internal unsafe static void DestroyStringTreeEntry(std.StringTreeEntryB* b)
    {
        // The B, C and D entries each begin with their CStringW key at offset 0, so the entry
        // pointer itself is what hje receives.
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void DestroyStringTreeEntry(std.StringTreeEntryC* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void DestroyStringTreeEntry(std.StringTreeEntryD* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void ear(std.hw* b)
    {
        // Same cast of the whole object to its leading CStringW as in the DestroyStringTreeEntry
        // overloads. eas and eat do the same for std.hx and std.hy.
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void eas(std.hx* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void eat(std.hy* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static std.StringTreeIteratorA* StringTreeEnd(std.StringTreeA* b, std.StringTreeIteratorA* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.StringTreeIteratorA* eaw(std.StringTreeA* b, std.StringTreeIteratorA* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = ecv(b, @_Keyval);
        return c;
    }

    internal unsafe static std.StringTreeIteratorPairA* StringTreeEqualRange(std.StringTreeA* b, std.StringTreeIteratorPairA* c, ATL.CStringW* @_Keyval)
    {
        // ecu fills the caller's pair buffer in place, and the same buffer is returned.
        ecu(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.StringTreeValueA* b)
    {
        // The pointer stored at offset 4 of the value is passed to delete. The value object itself
        // is not released here.
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.StringTreeNodesA._Node* @_Pnode)
    {
        // Keys begin at offset 12 of a node, after the three links at 0, 4 and 8, so a node
        // address plus 12 is its key.
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.StringTreeEntryAllocatorA* ebb(std.StringTreeEntryAllocatorA* b)
    {
        // Returns its argument unchanged. The overload that also takes c does the same and ignores
        // c.
        return b;
    }

    /// <summary>
    /// Returns true when the left string sorts before the right one, which gives the map its strict
    /// ordering. Equal strings give false.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool CStringLessCall(std.hh* b, ATL.CStringW* @_Left, ATL.CStringW* @_Right)
    {
        // Only the sign of hjq's result is tested. A result below zero means less, and zero or
        // above gives false.
        return hjq(@_Left, hiw((ATL.CSimpleStringW*)@_Right)) < 0;
    }

    internal unsafe static std.StringTreeIteratorB* StringTreeEnd(std.StringTreeB* b, std.StringTreeIteratorB* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.StringTreeIteratorB* ebf(std.StringTreeB* b, std.StringTreeIteratorB* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = edc(b, @_Keyval);
        return c;
    }

    internal unsafe static std.StringTreeIteratorPairB* StringTreeEqualRange(std.StringTreeB* b, std.StringTreeIteratorPairB* c, ATL.CStringW* @_Keyval)
    {
        edb(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.StringTreeValueB* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.StringTreeEntryAllocatorB* ebk(std.StringTreeEntryAllocatorB* b)
    {
        return b;
    }

    internal unsafe static std.StringTreeIteratorC* StringTreeEnd(std.StringTreeC* b, std.StringTreeIteratorC* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.StringTreeIteratorC* ebn(std.StringTreeC* b, std.StringTreeIteratorC* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = edj(b, @_Keyval);
        return c;
    }

    internal unsafe static std.StringTreeIteratorPairC* StringTreeEqualRange(std.StringTreeC* b, std.StringTreeIteratorPairC* c, ATL.CStringW* @_Keyval)
    {
        edi(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.StringTreeValueC* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.StringTreeEntryAllocatorC* ebs(std.StringTreeEntryAllocatorC* b)
    {
        return b;
    }

    internal unsafe static std.StringTreeIteratorD* StringTreeEnd(std.StringTreeD* b, std.StringTreeIteratorD* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.StringTreeIteratorD* ebv(std.StringTreeD* b, std.StringTreeIteratorD* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = edq(b, @_Keyval);
        return c;
    }

    internal unsafe static std.StringTreeIteratorPairD* StringTreeEqualRange(std.StringTreeD* b, std.StringTreeIteratorPairD* c, ATL.CStringW* @_Keyval)
    {
        edp(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.StringTreeValueD* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.StringTreeEntryAllocatorD* eca(std.StringTreeEntryAllocatorD* b)
    {
        return b;
    }

    /// <summary>
    /// The iterator holds a node pointer, and its value begins 12 bytes into that node.
    /// </summary>
    internal unsafe static std.StringTreeEntryA* StringTreeIteratorValue(std.StringTreeIteratorA* b)
    {
        // The iterator's node address plus 12 gives the entry. For a node at 0x5000, the entry is
        // at 0x500C.
        return (std.StringTreeEntryA*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.StringTreeConstIteratorA* b, std.StringTreeConstIteratorA* @_Right)
    {
        // Two iterators are equal exactly when they hold the same node address. The tree each one
        // came from is not compared.
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.StringTreeNodesA._Node* StringTreeUncheckedIteratorNode(std.StringTreeUncheckedIteratorA* b)
    {
        // The stored 32-bit field is returned as the node pointer with no check, so an end
        // iterator yields the head node.
        return *(std.StringTreeNodesA._Node**)b;
    }

    internal unsafe static std.StringTreeEntryB* StringTreeIteratorValue(std.StringTreeIteratorB* b)
    {
        return (std.StringTreeEntryB*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.StringTreeConstIteratorB* b, std.StringTreeConstIteratorB* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.StringTreeNodesB._Node* StringTreeUncheckedIteratorNode(std.StringTreeUncheckedIteratorB* b)
    {
        return *(std.StringTreeNodesB._Node**)b;
    }

    internal unsafe static std.StringTreeEntryC* StringTreeIteratorValue(std.StringTreeIteratorC* b)
    {
        return (std.StringTreeEntryC*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.StringTreeConstIteratorC* b, std.StringTreeConstIteratorC* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.StringTreeNodesC._Node* StringTreeUncheckedIteratorNode(std.StringTreeUncheckedIteratorC* b)
    {
        return *(std.StringTreeNodesC._Node**)b;
    }

    internal unsafe static std.StringTreeEntryD* StringTreeIteratorValue(std.StringTreeIteratorD* b)
    {
        return (std.StringTreeEntryD*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.StringTreeConstIteratorD* b, std.StringTreeConstIteratorD* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.StringTreeNodesD._Node* StringTreeUncheckedIteratorNode(std.StringTreeUncheckedIteratorD* b)
    {
        return *(std.StringTreeNodesD._Node**)b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool CStringLessThan(ATL.CStringW* str1, ATL.CStringW* str2)
    {
        // Same test as CStringLessCall, but with no comparer object. Equal strings give false here
        // too.
        return hjq(str1, hiw((ATL.CSimpleStringW*)str2)) < 0;
    }

    internal unsafe static std.StringTreeEntryA* StringTreeNodeValue(std.StringTreeNodesA._Node* @_Pnode)
    {
        // Reaches the same offset 12 as StringTreeIteratorValue, starting from a node pointer
        // instead of an iterator.
        return (std.StringTreeEntryA*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.StringTreeEntryAllocatorA* ebb(std.StringTreeEntryAllocatorA* b, std.StringTreeEntryAllocatorA* c)
    {
        return b;
    }

    /// <summary>
    /// Frees a single node; the count argument is ignored.
    /// </summary>
    internal unsafe static void DeallocateStringTreeNode(std.StringTreeNodeAllocatorA* b, std.StringTreeNodesA._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.StringTreeEntryB* StringTreeNodeValue(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (std.StringTreeEntryB*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.StringTreeEntryAllocatorB* ebk(std.StringTreeEntryAllocatorB* b, std.StringTreeEntryAllocatorB* c)
    {
        return b;
    }

    internal unsafe static void DeallocateStringTreeNode(std.StringTreeNodeAllocatorB* b, std.StringTreeNodesB._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.StringTreeEntryC* StringTreeNodeValue(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (std.StringTreeEntryC*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.StringTreeEntryAllocatorC* ebs(std.StringTreeEntryAllocatorC* b, std.StringTreeEntryAllocatorC* c)
    {
        return b;
    }

    internal unsafe static void DeallocateStringTreeNode(std.StringTreeNodeAllocatorC* b, std.StringTreeNodesC._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.StringTreeEntryD* StringTreeNodeValue(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (std.StringTreeEntryD*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.StringTreeEntryAllocatorD* eca(std.StringTreeEntryAllocatorD* b, std.StringTreeEntryAllocatorD* c)
    {
        return b;
    }

    internal unsafe static void DeallocateStringTreeNode(std.StringTreeNodeAllocatorD* b, std.StringTreeNodesD._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.StringTreeIteratorA* ConstructStringTreeIterator(std.StringTreeIteratorA* b, std.StringTreeNodesA._Node* @_Pnode, std.StringTreeValueA* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeEntryA* StringTreeConstIteratorValue(std.StringTreeConstIteratorA* b)
    {
        return (std.StringTreeEntryA*)(*(int*)b + 12);
    }

    internal unsafe static std.StringTreeIteratorB* ConstructStringTreeIterator(std.StringTreeIteratorB* b, std.StringTreeNodesB._Node* @_Pnode, std.StringTreeValueB* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeEntryB* StringTreeConstIteratorValue(std.StringTreeConstIteratorB* b)
    {
        return (std.StringTreeEntryB*)(*(int*)b + 12);
    }

    internal unsafe static std.StringTreeIteratorC* ConstructStringTreeIterator(std.StringTreeIteratorC* b, std.StringTreeNodesC._Node* @_Pnode, std.StringTreeValueC* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeEntryC* StringTreeConstIteratorValue(std.StringTreeConstIteratorC* b)
    {
        return (std.StringTreeEntryC*)(*(int*)b + 12);
    }

    internal unsafe static std.StringTreeIteratorD* ConstructStringTreeIterator(std.StringTreeIteratorD* b, std.StringTreeNodesD._Node* @_Pnode, std.StringTreeValueD* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeEntryD* StringTreeConstIteratorValue(std.StringTreeConstIteratorD* b)
    {
        return (std.StringTreeEntryD*)(*(int*)b + 12);
    }

    /// <summary>
    /// The head node sits at offset 4; its first link is the root, and +1 and +2 give the next two
    /// links.
    /// </summary>
    internal unsafe static std.StringTreeNodesA._Node** StringTreeLeftmost(std.StringTreeA* b)
    {
        // Leftmost, Root and Rightmost read slots 0, 1 and 2 of the same head node. These are
        // bytes 0, 4 and 8, the positions that StringTreeNodeLeft, StringTreeNodeParent and
        // StringTreeNodeRight use on any node.
        return *(std.StringTreeNodesA._Node***)((nint)b + 4);
    }

    internal unsafe static std.StringTreeNodesA._Node** StringTreeRoot(std.StringTreeA* b)
    {
        // Adding 1 to a pointer-to-node-pointer moves one pointer-sized slot, which lands 4 bytes
        // into the head node.
        return *(std.StringTreeNodesA._Node***)((nint)b + 4) + 1;
    }

    /// <summary>
    /// Byte 20 of a tree node is its color flag and byte 21 is its end-marker flag. Links are at
    /// offsets 0, 4 and 8, and the value starts at offset 12.
    /// </summary>
    internal unsafe static sbyte* StringTreeNodeColor(std.StringTreeNodesA._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.StringTreeNodesA._Node* @_Pnode)
    {
        // A nonzero byte here marks the head node. StringTreeEraseSubtree stops when it meets such
        // a node, so the head is never freed by it.
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.StringTreeNodesA._Node** StringTreeNodeLeft(std.StringTreeNodesA._Node* @_Pnode)
    {
        return (std.StringTreeNodesA._Node**)@_Pnode;
    }

    internal unsafe static std.StringTreeNodesA._Node** StringTreeNodeParent(std.StringTreeNodesA._Node* @_Pnode)
    {
        return (std.StringTreeNodesA._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.StringTreeNodesA._Node** StringTreeNodeRight(std.StringTreeNodesA._Node* @_Pnode)
    {
        return (std.StringTreeNodesA._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.StringTreeNodesA* ConstructStringTreeNodes(std.StringTreeNodesA* b, std.hh* @_Parg, std.StringTreeEntryAllocatorA* @_Al)
    {
        // The comparer argument is copied into a local and then dropped, so nothing is written
        // into b.
        std.hh hh = *@_Parg;
        return b;
    }

    /// <summary>
    /// Allocates storage for _Count nodes without building any of them.
    /// </summary>
    internal unsafe static std.StringTreeNodesA._Node* AllocateStringTreeNodes(std.StringTreeNodeAllocatorA* b, uint _Count)
    {
        // eim receives the node count and a second argument of 0, and its result is returned as
        // the first node.
        return eim(_Count, 0u);
    }

    internal unsafe static std.StringTreeNodesB._Node** StringTreeLeftmost(std.StringTreeB* b)
    {
        return *(std.StringTreeNodesB._Node***)((nint)b + 4);
    }

    internal unsafe static std.StringTreeNodesB._Node** StringTreeRoot(std.StringTreeB* b)
    {
        return *(std.StringTreeNodesB._Node***)((nint)b + 4) + 1;
    }

    internal unsafe static sbyte* StringTreeNodeColor(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.StringTreeNodesB._Node** StringTreeNodeLeft(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (std.StringTreeNodesB._Node**)@_Pnode;
    }

    internal unsafe static std.StringTreeNodesB._Node** StringTreeNodeParent(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (std.StringTreeNodesB._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.StringTreeNodesB._Node** StringTreeNodeRight(std.StringTreeNodesB._Node* @_Pnode)
    {
        return (std.StringTreeNodesB._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.StringTreeNodesB* ConstructStringTreeNodes(std.StringTreeNodesB* b, std.hh* @_Parg, std.StringTreeEntryAllocatorB* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    internal unsafe static std.StringTreeNodesB._Node* AllocateStringTreeNodes(std.StringTreeNodeAllocatorB* b, uint _Count)
    {
        return eiq(_Count, 0u);
    }

    internal unsafe static std.StringTreeNodesC._Node** StringTreeLeftmost(std.StringTreeC* b)
    {
        return *(std.StringTreeNodesC._Node***)((nint)b + 4);
    }

    internal unsafe static std.StringTreeNodesC._Node** StringTreeRoot(std.StringTreeC* b)
    {
        return *(std.StringTreeNodesC._Node***)((nint)b + 4) + 1;
    }

    internal unsafe static sbyte* StringTreeNodeColor(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.StringTreeNodesC._Node** StringTreeNodeLeft(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (std.StringTreeNodesC._Node**)@_Pnode;
    }

    internal unsafe static std.StringTreeNodesC._Node** StringTreeNodeParent(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (std.StringTreeNodesC._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.StringTreeNodesC._Node** StringTreeNodeRight(std.StringTreeNodesC._Node* @_Pnode)
    {
        return (std.StringTreeNodesC._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.StringTreeNodesC* ConstructStringTreeNodes(std.StringTreeNodesC* b, std.hh* @_Parg, std.StringTreeEntryAllocatorC* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    internal unsafe static std.StringTreeNodesC._Node* AllocateStringTreeNodes(std.StringTreeNodeAllocatorC* b, uint _Count)
    {
        return eiu(_Count, 0u);
    }

    internal unsafe static std.StringTreeNodesD._Node** StringTreeLeftmost(std.StringTreeD* b)
    {
        return *(std.StringTreeNodesD._Node***)((nint)b + 4);
    }

    internal unsafe static std.StringTreeNodesD._Node** StringTreeRoot(std.StringTreeD* b)
    {
        return *(std.StringTreeNodesD._Node***)((nint)b + 4) + 1;
    }

    internal unsafe static sbyte* StringTreeNodeColor(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.StringTreeNodesD._Node** StringTreeNodeLeft(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (std.StringTreeNodesD._Node**)@_Pnode;
    }

    internal unsafe static std.StringTreeNodesD._Node** StringTreeNodeParent(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (std.StringTreeNodesD._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.StringTreeNodesD._Node** StringTreeNodeRight(std.StringTreeNodesD._Node* @_Pnode)
    {
        return (std.StringTreeNodesD._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.StringTreeNodesD* ConstructStringTreeNodes(std.StringTreeNodesD* b, std.hh* @_Parg, std.StringTreeEntryAllocatorD* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    internal unsafe static std.StringTreeNodesD._Node* AllocateStringTreeNodes(std.StringTreeNodeAllocatorD* b, uint _Count)
    {
        return eiy(_Count, 0u);
    }

    internal unsafe static std.StringTreeConstIteratorA* ConstructStringTreeConstIterator(std.StringTreeConstIteratorA* b, std.StringTreeNodesA._Node* @_Pnode, std.StringTreeValueA* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.StringTreeConstIteratorA* b, std.StringTreeConstIteratorA* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.StringTreeConstIteratorB* ConstructStringTreeConstIterator(std.StringTreeConstIteratorB* b, std.StringTreeNodesB._Node* @_Pnode, std.StringTreeValueB* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.StringTreeConstIteratorB* b, std.StringTreeConstIteratorB* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.StringTreeConstIteratorC* ConstructStringTreeConstIterator(std.StringTreeConstIteratorC* b, std.StringTreeNodesC._Node* @_Pnode, std.StringTreeValueC* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.StringTreeConstIteratorC* b, std.StringTreeConstIteratorC* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.StringTreeConstIteratorD* ConstructStringTreeConstIterator(std.StringTreeConstIteratorD* b, std.StringTreeNodesD._Node* @_Pnode, std.StringTreeValueD* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.StringTreeConstIteratorD* b, std.StringTreeConstIteratorD* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.StringTreeNodesA._Node** StringTreeRightmost(std.StringTreeA* b)
    {
        // Slot 2 of the head node, 8 bytes in, the same offset StringTreeNodeRight reads on an
        // ordinary node.
        return *(std.StringTreeNodesA._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.StringTreeComparerA* ConstructStringTreeComparer(std.StringTreeComparerA* b, std.hh @_Parg)
    {
        // Returns b untouched. The comparer passed by value is not stored.
        return b;
    }

    /// <summary>
    /// Frees a whole subtree. It recurses on the right child, then follows the left link, so
    /// recursion depth follows only the right links. A node whose byte at offset 21 is nonzero
    /// marks the end and is never freed.
    /// </summary>
    internal unsafe static void StringTreeEraseSubtree(std.StringTreeB* b, std.StringTreeNodesB._Node* @_Rootnode)
    {
        std.StringTreeNodesB._Node* ptr = @_Rootnode;
        // A root whose byte 21 is set is the head node itself, so an empty subtree frees nothing
        // and makes no recursive call.
        if (*(byte*)((nint)@_Rootnode + 21) == 0)
        {
            do
            {
                // The right subtree is freed by recursion, while the left side is handled by this
                // loop through ptr.
                StringTreeEraseSubtree(b, *(std.StringTreeNodesB._Node**)((nint)ptr + 8));
                // The left link is saved before the node is freed, because the node cannot be read
                // once it is deleted.
                ptr = *(std.StringTreeNodesB._Node**)ptr;
                // The string key at offset 12 is destroyed before its node memory is released.
                hje((ATL.CStringW*)((nint)@_Rootnode + 12));
                delete((void*)@_Rootnode);
                // The saved left child becomes the next node to free. For a root with only a left
                // child L, the loop frees the root and then L, with one recursive call per node
                // for its empty right side, and stops at the head.
                @_Rootnode = ptr;
            }
            while (*(byte*)((nint)ptr + 21) == 0);
        }
    }

    internal unsafe static std.StringTreeNodesB._Node** StringTreeRightmost(std.StringTreeB* b)
    {
        return *(std.StringTreeNodesB._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.StringTreeComparerB* ConstructStringTreeComparer(std.StringTreeComparerB* b, std.hh @_Parg)
    {
        return b;
    }

    /// <summary>
    /// Works like StringTreeEraseSubtree for the StringTreeNodesC tree.
    /// </summary>
    internal unsafe static void StringTreeEraseSubtree(std.StringTreeC* b, std.StringTreeNodesC._Node* @_Rootnode)
    {
        std.StringTreeNodesC._Node* ptr = @_Rootnode;
        if (*(byte*)((nint)@_Rootnode + 21) == 0)
        {
            do
            {
                // As in the B-tree version, right links are recursed into and left links are
                // looped over, with the key at offset 12 released before each node is deleted.
                StringTreeEraseSubtree(b, *(std.StringTreeNodesC._Node**)((nint)ptr + 8));
                ptr = *(std.StringTreeNodesC._Node**)ptr;
                hje((ATL.CStringW*)((nint)@_Rootnode + 12));
                delete((void*)@_Rootnode);
                @_Rootnode = ptr;
            }
            while (*(byte*)((nint)ptr + 21) == 0);
        }
    }

    internal unsafe static std.StringTreeNodesC._Node** StringTreeRightmost(std.StringTreeC* b)
    {
        return *(std.StringTreeNodesC._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.StringTreeComparerC* ConstructStringTreeComparer(std.StringTreeComparerC* b, std.hh @_Parg)
    {
        return b;
    }

    /// <summary>
    /// Works like StringTreeEraseSubtree for the StringTreeNodesD tree.
    /// </summary>
    internal unsafe static void StringTreeEraseSubtree(std.StringTreeD* b, std.StringTreeNodesD._Node* @_Rootnode)
    {
        std.StringTreeNodesD._Node* ptr = @_Rootnode;
        if (*(byte*)((nint)@_Rootnode + 21) == 0)
        {
            do
            {
                // Same order as the B and C versions: first the right subtree, then the saved left
                // link, then this node's key, and last the node itself.
                StringTreeEraseSubtree(b, *(std.StringTreeNodesD._Node**)((nint)ptr + 8));
                ptr = *(std.StringTreeNodesD._Node**)ptr;
                hje((ATL.CStringW*)((nint)@_Rootnode + 12));
                delete((void*)@_Rootnode);
                @_Rootnode = ptr;
            }
            while (*(byte*)((nint)ptr + 21) == 0);
        }
    }

    internal unsafe static std.StringTreeNodesD._Node** StringTreeRightmost(std.StringTreeD* b)
    {
        return *(std.StringTreeNodesD._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.StringTreeComparerD* ConstructStringTreeComparer(std.StringTreeComparerD* b, std.hh @_Parg)
    {
        return b;
    }

    internal unsafe static std.StringTreeConstIteratorA* efv(std.StringTreeConstIteratorA* b)
    {
        // The const iterator is passed to ehm viewed as an unchecked iterator, which works because
        // both hold only one 32-bit node address. b is returned after the call.
        ehm((std.StringTreeUncheckedIteratorA*)b);
        return b;
    }

    internal unsafe static std.StringTreeUncheckedIteratorA* ConstructStringTreeUncheckedIterator(std.StringTreeUncheckedIteratorA* b, std.StringTreeNodesA._Node* @_Pnode, std.StringTreeValueA* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeConstIteratorB* efy(std.StringTreeConstIteratorB* b)
    {
        ehn((std.StringTreeUncheckedIteratorB*)b);
        return b;
    }

    internal unsafe static std.StringTreeUncheckedIteratorB* ConstructStringTreeUncheckedIterator(std.StringTreeUncheckedIteratorB* b, std.StringTreeNodesB._Node* @_Pnode, std.StringTreeValueB* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeConstIteratorC* egb(std.StringTreeConstIteratorC* b)
    {
        eho((std.StringTreeUncheckedIteratorC*)b);
        return b;
    }

    internal unsafe static std.StringTreeUncheckedIteratorC* ConstructStringTreeUncheckedIterator(std.StringTreeUncheckedIteratorC* b, std.StringTreeNodesC._Node* @_Pnode, std.StringTreeValueC* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeConstIteratorD* ege(std.StringTreeConstIteratorD* b)
    {
        ehp((std.StringTreeUncheckedIteratorD*)b);
        return b;
    }

    internal unsafe static std.StringTreeUncheckedIteratorD* ConstructStringTreeUncheckedIterator(std.StringTreeUncheckedIteratorD* b, std.StringTreeNodesD._Node* @_Pnode, std.StringTreeValueD* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.StringTreeIteratorA* StringTreeInsert(std.StringTreeA* b, std.StringTreeIteratorA* c, std.StringTreeConstIteratorA @_Where, std.StringTreeEntryA* @_Val)
    {
        // eks is given the tree, viewed as its value part, together with the new entry. Its result
        // goes to eiz along with the hint position _Where, and the resulting iterator is written
        // into c.
        eiz(b, c, @_Where, eks((std.StringTreeValueA*)b, @_Val));
        return c;
    }

    internal unsafe static std.StringTreeIteratorB* StringTreeInsert(std.StringTreeB* b, std.StringTreeIteratorB* c, std.StringTreeConstIteratorB @_Where, std.StringTreeEntryB* @_Val)
    {
        ejb(b, c, @_Where, ekw((std.StringTreeValueB*)b, @_Val));
        return c;
    }

    internal unsafe static std.StringTreeIteratorC* StringTreeInsert(std.StringTreeC* b, std.StringTreeIteratorC* c, std.StringTreeConstIteratorC @_Where, std.StringTreeEntryC* @_Val)
    {
        ejd(b, c, @_Where, ela((std.StringTreeValueC*)b, @_Val));
        return c;
    }

    internal unsafe static std.StringTreeIteratorD* StringTreeInsert(std.StringTreeD* b, std.StringTreeIteratorD* c, std.StringTreeConstIteratorD @_Where, std.StringTreeEntryD* @_Val)
    {
        ejf(b, c, @_Where, ele((std.StringTreeValueD*)b, @_Val));
        return c;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.StringTreeEntryA* @_Val)
    {
        // The key is the first member of an entry, so the entry pointer and its key pointer are
        // the same address.
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.StringTreeEntryB* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.StringTreeEntryC* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.StringTreeEntryD* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* eic(ATL.CStringW* @_Arg)
    {
        // eic, eid and eie each return their argument unchanged, whatever its type.
        return @_Arg;
    }

    internal unsafe static uint* eid(uint* @_Arg)
    {
        return @_Arg;
    }

    internal unsafe static CAlarmDscTable** eie(CAlarmDscTable** @_Arg)
    {
        return @_Arg;
    }
}
