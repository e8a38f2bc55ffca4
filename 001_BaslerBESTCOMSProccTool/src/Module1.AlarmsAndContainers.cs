internal partial class Module1
{
    /// <summary>
    /// Writes the 16-bit value at offset 0 and the pointer as 32 bits at offset 4. Offsets 2 to 3
    /// are padding and are left as they were.
    /// </summary>
    internal unsafe static std.ev* dvs(std.ev* b, ushort* @_Val1, CAttnInfo** @_Val2)
    {
        *(ushort*)b = *@_Val1;
        *(int*)((nint)b + 4) = (int)(nint)(*@_Val2);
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
            hiv((ATL.CStringW*)((nint)b + 12), lpszNewName);
        }
        else
        {
            AfxThrowInvalidArgException();
        }
    }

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
        return (void*)(nint)(*(int*)((nint)b + 8));
    }

    internal unsafe static int IDocumentAddRef(ATL.IDocument* b)
    {
        // Increments the count at offset 4 atomically and returns the new value.
        return InterlockedIncrement((int*)((nint)b + 4));
    }

    internal unsafe static int CByteArrayGetSize(CByteArray* b)
    {
        return *(int*)((nint)b + 8);
    }

    internal unsafe static void dwy(CWaitCursor* b)
    {
        // Passes the module state's field at offset 4 to hmh.
        hmh(*(int*)((nint)AfxGetModuleState() + 4));
    }

    internal unsafe static int CObArrayGetSize(CObArray* b)
    {
        return *(int*)((nint)b + 8);
    }

    internal unsafe static void dxa(CException* b)
    {
    }

    internal unsafe static ATL.CTimeSpan* ConstructCTimeSpan(ATL.CTimeSpan* b, long time)
    {
        *(long*)b = time;
        return b;
    }

    internal unsafe static long CTimeSpanGetTimeSpan(ATL.CTimeSpan* b)
    {
        return *(long*)b;
    }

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

    internal unsafe static int CStringListGetCount(CStringList* b)
    {
        return *(int*)((nint)b + 12);
    }

    internal unsafe static void CDocumentSetModifiedFlag(CDocument* b, int bModified)
    {
        *(int*)((nint)b + 72) = bModified;
    }

    internal unsafe static int CDocumentIsModified(CDocument* b)
    {
        return *(int*)((nint)b + 72);
    }

    internal unsafe static ATL.CStringW* dxm(CDocument* b)
    {
        return (ATL.CStringW*)((nint)b + 32);
    }

    internal unsafe static ATL.CTime* ConstructCTime(ATL.CTime* b, long time)
    {
        *(long*)b = time;
        return b;
    }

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
        if (nIndex < 0 || nIndex >= *(int*)((nint)b + 8))
        {
            AfxThrowInvalidArgException();
            // This return runs only if the throw comes back without unwinding.
            return null;
        }

        return (ushort*)(nint)(nIndex * 2 + *(int*)((nint)b + 4));
    }

    internal unsafe static ushort* dxq(CWordArray* b, int nIndex)
    {
        if (nIndex < 0 || nIndex >= *(int*)((nint)b + 8))
        {
            AfxThrowInvalidArgException();
            return null;
        }

        return (ushort*)(nint)(nIndex * 2 + *(int*)((nint)b + 4));
    }

    /// <summary>
    /// Appends newElement at the end and returns its index, the same way CStringArrayAdd does for strings.
    /// </summary>
    internal unsafe static int CObArrayAdd(CObArray* b, CObject* newElement)
    {
        int num = *(int*)((nint)b + 8);
        hnm(b, num, newElement);
        return num;
    }

    internal unsafe static void CDWordArrayRemoveAll(CDWordArray* b)
    {
        // Removes every element from index 0 on, which leaves the array empty.
        hnn(b, 0, -1);
    }

    internal unsafe static int dxu(CAlarmDscTable* b)
    {
        return *(int*)((nint)b + 16);
    }

    internal unsafe static uint* AlarmDscTableGetStart(CAlarmDscTable* b)
    {
        return (uint*)((nint)b + 28);
    }

    internal unsafe static void AlarmSetOverride(CAlarm* b, int index, ATL.CStringW* @override)
    {
        hnj((CStringArray*)((nint)b + 208), index, @override);
    }

    internal unsafe static void AlarmListAddAlarm(CAlarmList* b, CAlarm* alarm)
    {
        hjb((CObList*)b, (CObject*)alarm);
    }

    internal unsafe static __POSITION* AlarmListGetTableHeadPosition(CAlarmList* b)
    {
        return *(__POSITION**)((nint)b + 32);
    }

    /// <summary>
    /// Returns the table at *pos and moves *pos on to the next node, the same way an MFC GetNext
    /// call does. A null position throws.
    /// </summary>
    internal unsafe static CAlarmDscTable* AlarmListGetNextTable(CAlarmList* b, __POSITION** pos)
    {
        CObList.CNode* ptr = *(CObList.CNode**)pos;
        if (ptr == null)
        {
            AfxThrowInvalidArgException();
        }

        *(int*)pos = *(int*)ptr;
        return *(CAlarmDscTable**)((nint)ptr + 8);
    }

    internal unsafe static void DestroyStringMap(std.hi* b)
    {
        dzy((std.hm*)b);
    }

    internal unsafe static void DestroyStringMap(std.hj* b)
    {
        eac((std.hn*)b);
    }

    internal unsafe static void DestroyStringMap(std.hk* b)
    {
        eag((std.ho*)b);
    }

    internal unsafe static void DestroyStringMap(std.hl* b)
    {
        eak((std.hp*)b);
    }

    /// <summary>
    /// Stores a CTimeMSec pointer at index in the CPtrArray at offset 108. Only the pointer is
    /// stored, so the caller must keep the object alive.
    /// </summary>
    internal unsafe static void dyr(CAlarm* b, int index, CTimeMSec* time)
    {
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
        CAlarm* result = default;
        // The count at offset 12 is checked first, so an index past the end returns null without
        // walking the chain.
        if (index >= *(int*)((nint)b + 12))
        {
            return null;
        }

        int num = 0;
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
        for (__POSITION* position = *(__POSITION**)((nint)b + 32); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            result = *(CAlarmDscTable**)((nint)ptr + 8);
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
        int num = -1;
        int num2 = 0;
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            // The node payload is compared as a 32-bit value, so this relies on 32-bit pointers.
            if (*(int*)((nint)ptr + 8) == (int)(nint)alarm)
            {
                num = num2;
                break;
            }

            num2++;
        }

        return num;
    }

    internal unsafe static void dzo(CAlarmList* b)
    {
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            dyw(*(CAlarm**)((nint)ptr + 8));
        }
    }

    internal unsafe static void dzp(CAlarmList* b)
    {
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
            num = dyy(*(CAlarm**)((nint)ptr + 8)) + num;
        }

        return num;
    }

    internal unsafe static void dzr(CAlarmList* b)
    {
        for (__POSITION* position = *(__POSITION**)((nint)b + 4); position != null; position = *(__POSITION**)position)
        {
            CObList.CNode* ptr = (CObList.CNode*)position;
            dyn(*(CAlarm**)((nint)ptr + 8));
        }
    }

    internal unsafe static void AlarmListResetLogStatus(CAlarmList* b)
    {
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
        CAlarm* ptr = AlarmListGetAt(b, index);
        if (ptr != null)
        {
            hnu((CPtrArray*)((nint)ptr + 108), bitNumber, time);
        }
    }

    internal unsafe static void DestroyStringTreeEntry(std.hs* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void DestroyStringTreeEntry(std.ht* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void DestroyStringTreeEntry(std.hu* b)
    {
        hje((ATL.CStringW*)b);
    }

    internal unsafe static void ear(std.hw* b)
    {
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

    internal unsafe static std.ic* StringTreeEnd(std.hm* b, std.ic* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.ic* eaw(std.hm* b, std.ic* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = ecv(b, @_Keyval);
        return c;
    }

    internal unsafe static std.ie* StringTreeEqualRange(std.hm* b, std.ie* c, ATL.CStringW* @_Keyval)
    {
        ecu(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.ig* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.ih._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.hz* ebb(std.hz* b)
    {
        return b;
    }

    /// <summary>
    /// Returns true when the left string sorts before the right one, which gives the map its strict
    /// ordering. Equal strings give false.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool CStringLessCall(std.hh* b, ATL.CStringW* @_Left, ATL.CStringW* @_Right)
    {
        return hjq(@_Left, hiw((ATL.CSimpleStringW*)@_Right)) < 0;
    }

    internal unsafe static std.il* StringTreeEnd(std.hn* b, std.il* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.il* ebf(std.hn* b, std.il* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = edc(b, @_Keyval);
        return c;
    }

    internal unsafe static std.im* StringTreeEqualRange(std.hn* b, std.im* c, ATL.CStringW* @_Keyval)
    {
        edb(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.ip* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.iq._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.ii* ebk(std.ii* b)
    {
        return b;
    }

    internal unsafe static std.iv* StringTreeEnd(std.ho* b, std.iv* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.iv* ebn(std.ho* b, std.iv* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = edj(b, @_Keyval);
        return c;
    }

    internal unsafe static std.iw* StringTreeEqualRange(std.ho* b, std.iw* c, ATL.CStringW* @_Keyval)
    {
        edi(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.ix* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.iy._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.ir* ebs(std.ir* b)
    {
        return b;
    }

    internal unsafe static std.jc* StringTreeEnd(std.hp* b, std.jc* c)
    {
        *(int*)c = *(int*)((nint)b + 4);
        return c;
    }

    internal unsafe static std.jc* ebv(std.hp* b, std.jc* c, ATL.CStringW* @_Keyval)
    {
        *(int*)c = edq(b, @_Keyval);
        return c;
    }

    internal unsafe static std.jd* StringTreeEqualRange(std.hp* b, std.jd* c, ATL.CStringW* @_Keyval)
    {
        edp(b, c, @_Keyval);
        return c;
    }

    internal unsafe static void ReleaseStringTreeValue(std.je* b)
    {
        delete((void*)(*(int*)((nint)b + 4)));
    }

    internal unsafe static ATL.CStringW* StringTreeNodeKey(std.jf._Node* @_Pnode)
    {
        return (ATL.CStringW*)((nint)@_Pnode + 12);
    }

    internal unsafe static std.iz* eca(std.iz* b)
    {
        return b;
    }

    /// <summary>
    /// The iterator holds a node pointer, and its value begins 12 bytes into that node.
    /// </summary>
    internal unsafe static std.hq* StringTreeIteratorValue(std.ic* b)
    {
        return (std.hq*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.hd* b, std.hd* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.ih._Node* StringTreeUncheckedIteratorNode(std.jg* b)
    {
        return *(std.ih._Node**)b;
    }

    internal unsafe static std.hs* StringTreeIteratorValue(std.il* b)
    {
        return (std.hs*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.he* b, std.he* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.iq._Node* StringTreeUncheckedIteratorNode(std.jh* b)
    {
        return *(std.iq._Node**)b;
    }

    internal unsafe static std.ht* StringTreeIteratorValue(std.iv* b)
    {
        return (std.ht*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.hf* b, std.hf* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.iy._Node* StringTreeUncheckedIteratorNode(std.ji* b)
    {
        return *(std.iy._Node**)b;
    }

    internal unsafe static std.hu* StringTreeIteratorValue(std.jc* b)
    {
        return (std.hu*)(*(int*)b + 12);
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorEqual(std.hg* b, std.hg* @_Right)
    {
        return (*(int*)b == *(int*)@_Right);
    }

    internal unsafe static std.jf._Node* StringTreeUncheckedIteratorNode(std.jj* b)
    {
        return *(std.jf._Node**)b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool CStringLessThan(ATL.CStringW* str1, ATL.CStringW* str2)
    {
        return hjq(str1, hiw((ATL.CSimpleStringW*)str2)) < 0;
    }

    internal unsafe static std.hq* StringTreeNodeValue(std.ih._Node* @_Pnode)
    {
        return (std.hq*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.hz* ebb(std.hz* b, std.hz* c)
    {
        return b;
    }

    /// <summary>
    /// Frees a single node; the count argument is ignored.
    /// </summary>
    internal unsafe static void DeallocateStringTreeNode(std.jk* b, std.ih._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.hs* StringTreeNodeValue(std.iq._Node* @_Pnode)
    {
        return (std.hs*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.ii* ebk(std.ii* b, std.ii* c)
    {
        return b;
    }

    internal unsafe static void DeallocateStringTreeNode(std.jl* b, std.iq._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.ht* StringTreeNodeValue(std.iy._Node* @_Pnode)
    {
        return (std.ht*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.ir* ebs(std.ir* b, std.ir* c)
    {
        return b;
    }

    internal unsafe static void DeallocateStringTreeNode(std.jm* b, std.iy._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.hu* StringTreeNodeValue(std.jf._Node* @_Pnode)
    {
        return (std.hu*)((nint)@_Pnode + 12);
    }

    [System.Runtime.CompilerServices.SpecialName]
    internal unsafe static std.iz* eca(std.iz* b, std.iz* c)
    {
        return b;
    }

    internal unsafe static void DeallocateStringTreeNode(std.jn* b, std.jf._Node* @_Ptr, uint __unnamed001)
    {
        delete((void*)@_Ptr);
    }

    internal unsafe static std.ic* ConstructStringTreeIterator(std.ic* b, std.ih._Node* @_Pnode, std.ig* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.hq* StringTreeConstIteratorValue(std.hd* b)
    {
        return (std.hq*)(*(int*)b + 12);
    }

    internal unsafe static std.il* ConstructStringTreeIterator(std.il* b, std.iq._Node* @_Pnode, std.ip* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.hs* StringTreeConstIteratorValue(std.he* b)
    {
        return (std.hs*)(*(int*)b + 12);
    }

    internal unsafe static std.iv* ConstructStringTreeIterator(std.iv* b, std.iy._Node* @_Pnode, std.ix* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.ht* StringTreeConstIteratorValue(std.hf* b)
    {
        return (std.ht*)(*(int*)b + 12);
    }

    internal unsafe static std.jc* ConstructStringTreeIterator(std.jc* b, std.jf._Node* @_Pnode, std.je* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.hu* StringTreeConstIteratorValue(std.hg* b)
    {
        return (std.hu*)(*(int*)b + 12);
    }

    /// <summary>
    /// The head node sits at offset 4; its first link is the root, and +1 and +2 give the next two
    /// links.
    /// </summary>
    internal unsafe static std.ih._Node** StringTreeLeftmost(std.hm* b)
    {
        return *(std.ih._Node***)((nint)b + 4);
    }

    internal unsafe static std.ih._Node** StringTreeRoot(std.hm* b)
    {
        return *(std.ih._Node***)((nint)b + 4) + 1;
    }

    /// <summary>
    /// Byte 20 of a tree node is its color flag and byte 21 is its end-marker flag. Links are at
    /// offsets 0, 4 and 8, and the value starts at offset 12.
    /// </summary>
    internal unsafe static sbyte* StringTreeNodeColor(std.ih._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.ih._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.ih._Node** StringTreeNodeLeft(std.ih._Node* @_Pnode)
    {
        return (std.ih._Node**)@_Pnode;
    }

    internal unsafe static std.ih._Node** StringTreeNodeParent(std.ih._Node* @_Pnode)
    {
        return (std.ih._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.ih._Node** StringTreeNodeRight(std.ih._Node* @_Pnode)
    {
        return (std.ih._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.ih* ConstructStringTreeNodes(std.ih* b, std.hh* @_Parg, std.hz* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    /// <summary>
    /// Allocates storage for _Count nodes without building any of them.
    /// </summary>
    internal unsafe static std.ih._Node* AllocateStringTreeNodes(std.jk* b, uint _Count)
    {
        return eim(_Count, 0u);
    }

    internal unsafe static std.iq._Node** StringTreeLeftmost(std.hn* b)
    {
        return *(std.iq._Node***)((nint)b + 4);
    }

    internal unsafe static std.iq._Node** StringTreeRoot(std.hn* b)
    {
        return *(std.iq._Node***)((nint)b + 4) + 1;
    }

    internal unsafe static sbyte* StringTreeNodeColor(std.iq._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.iq._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.iq._Node** StringTreeNodeLeft(std.iq._Node* @_Pnode)
    {
        return (std.iq._Node**)@_Pnode;
    }

    internal unsafe static std.iq._Node** StringTreeNodeParent(std.iq._Node* @_Pnode)
    {
        return (std.iq._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.iq._Node** StringTreeNodeRight(std.iq._Node* @_Pnode)
    {
        return (std.iq._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.iq* ConstructStringTreeNodes(std.iq* b, std.hh* @_Parg, std.ii* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    internal unsafe static std.iq._Node* AllocateStringTreeNodes(std.jl* b, uint _Count)
    {
        return eiq(_Count, 0u);
    }

    internal unsafe static std.iy._Node** StringTreeLeftmost(std.ho* b)
    {
        return *(std.iy._Node***)((nint)b + 4);
    }

    internal unsafe static std.iy._Node** StringTreeRoot(std.ho* b)
    {
        return *(std.iy._Node***)((nint)b + 4) + 1;
    }

    internal unsafe static sbyte* StringTreeNodeColor(std.iy._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.iy._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.iy._Node** StringTreeNodeLeft(std.iy._Node* @_Pnode)
    {
        return (std.iy._Node**)@_Pnode;
    }

    internal unsafe static std.iy._Node** StringTreeNodeParent(std.iy._Node* @_Pnode)
    {
        return (std.iy._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.iy._Node** StringTreeNodeRight(std.iy._Node* @_Pnode)
    {
        return (std.iy._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.iy* ConstructStringTreeNodes(std.iy* b, std.hh* @_Parg, std.ir* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    internal unsafe static std.iy._Node* AllocateStringTreeNodes(std.jm* b, uint _Count)
    {
        return eiu(_Count, 0u);
    }

    internal unsafe static std.jf._Node** StringTreeLeftmost(std.hp* b)
    {
        return *(std.jf._Node***)((nint)b + 4);
    }

    internal unsafe static std.jf._Node** StringTreeRoot(std.hp* b)
    {
        return *(std.jf._Node***)((nint)b + 4) + 1;
    }

    internal unsafe static sbyte* StringTreeNodeColor(std.jf._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 20);
    }

    internal unsafe static sbyte* StringTreeNodeIsNil(std.jf._Node* @_Pnode)
    {
        return (sbyte*)((nint)@_Pnode + 21);
    }

    internal unsafe static std.jf._Node** StringTreeNodeLeft(std.jf._Node* @_Pnode)
    {
        return (std.jf._Node**)@_Pnode;
    }

    internal unsafe static std.jf._Node** StringTreeNodeParent(std.jf._Node* @_Pnode)
    {
        return (std.jf._Node**)((nint)@_Pnode + 4);
    }

    internal unsafe static std.jf._Node** StringTreeNodeRight(std.jf._Node* @_Pnode)
    {
        return (std.jf._Node**)((nint)@_Pnode + 8);
    }

    internal unsafe static std.jf* ConstructStringTreeNodes(std.jf* b, std.hh* @_Parg, std.iz* @_Al)
    {
        std.hh hh = *@_Parg;
        return b;
    }

    internal unsafe static std.jf._Node* AllocateStringTreeNodes(std.jn* b, uint _Count)
    {
        return eiy(_Count, 0u);
    }

    internal unsafe static std.hd* ConstructStringTreeConstIterator(std.hd* b, std.ih._Node* @_Pnode, std.ig* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.hd* b, std.hd* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.he* ConstructStringTreeConstIterator(std.he* b, std.iq._Node* @_Pnode, std.ip* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.he* b, std.he* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.hf* ConstructStringTreeConstIterator(std.hf* b, std.iy._Node* @_Pnode, std.ix* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.hf* b, std.hf* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.hg* ConstructStringTreeConstIterator(std.hg* b, std.jf._Node* @_Pnode, std.je* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal unsafe static bool StringTreeConstIteratorNotEqual(std.hg* b, std.hg* @_Right)
    {
        return (*(int*)b != *(int*)@_Right);
    }

    internal unsafe static std.ih._Node** StringTreeRightmost(std.hm* b)
    {
        return *(std.ih._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.jo* ConstructStringTreeComparer(std.jo* b, std.hh @_Parg)
    {
        return b;
    }

    /// <summary>
    /// Frees a whole subtree. It recurses on the right child, then follows the left link, so
    /// recursion depth follows only the right links. A node whose byte at offset 21 is nonzero
    /// marks the end and is never freed.
    /// </summary>
    internal unsafe static void StringTreeEraseSubtree(std.hn* b, std.iq._Node* @_Rootnode)
    {
        std.iq._Node* ptr = @_Rootnode;
        if (*(byte*)((nint)@_Rootnode + 21) == 0)
        {
            do
            {
                StringTreeEraseSubtree(b, *(std.iq._Node**)((nint)ptr + 8));
                // The left link is saved before the node is freed, because the node cannot be read
                // once it is deleted.
                ptr = *(std.iq._Node**)ptr;
                // The string key at offset 12 is destroyed before its node memory is released.
                hje((ATL.CStringW*)((nint)@_Rootnode + 12));
                delete((void*)@_Rootnode);
                @_Rootnode = ptr;
            }
            while (*(byte*)((nint)ptr + 21) == 0);
        }
    }

    internal unsafe static std.iq._Node** StringTreeRightmost(std.hn* b)
    {
        return *(std.iq._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.jp* ConstructStringTreeComparer(std.jp* b, std.hh @_Parg)
    {
        return b;
    }

    /// <summary>
    /// Works like StringTreeEraseSubtree for the iy tree.
    /// </summary>
    internal unsafe static void StringTreeEraseSubtree(std.ho* b, std.iy._Node* @_Rootnode)
    {
        std.iy._Node* ptr = @_Rootnode;
        if (*(byte*)((nint)@_Rootnode + 21) == 0)
        {
            do
            {
                StringTreeEraseSubtree(b, *(std.iy._Node**)((nint)ptr + 8));
                ptr = *(std.iy._Node**)ptr;
                hje((ATL.CStringW*)((nint)@_Rootnode + 12));
                delete((void*)@_Rootnode);
                @_Rootnode = ptr;
            }
            while (*(byte*)((nint)ptr + 21) == 0);
        }
    }

    internal unsafe static std.iy._Node** StringTreeRightmost(std.ho* b)
    {
        return *(std.iy._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.jq* ConstructStringTreeComparer(std.jq* b, std.hh @_Parg)
    {
        return b;
    }

    /// <summary>
    /// Works like StringTreeEraseSubtree for the jf tree.
    /// </summary>
    internal unsafe static void StringTreeEraseSubtree(std.hp* b, std.jf._Node* @_Rootnode)
    {
        std.jf._Node* ptr = @_Rootnode;
        if (*(byte*)((nint)@_Rootnode + 21) == 0)
        {
            do
            {
                StringTreeEraseSubtree(b, *(std.jf._Node**)((nint)ptr + 8));
                ptr = *(std.jf._Node**)ptr;
                hje((ATL.CStringW*)((nint)@_Rootnode + 12));
                delete((void*)@_Rootnode);
                @_Rootnode = ptr;
            }
            while (*(byte*)((nint)ptr + 21) == 0);
        }
    }

    internal unsafe static std.jf._Node** StringTreeRightmost(std.hp* b)
    {
        return *(std.jf._Node***)((nint)b + 4) + 2;
    }

    internal unsafe static std.jr* ConstructStringTreeComparer(std.jr* b, std.hh @_Parg)
    {
        return b;
    }

    internal unsafe static std.hd* efv(std.hd* b)
    {
        ehm((std.jg*)b);
        return b;
    }

    internal unsafe static std.jg* ConstructStringTreeUncheckedIterator(std.jg* b, std.ih._Node* @_Pnode, std.ig* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.he* efy(std.he* b)
    {
        ehn((std.jh*)b);
        return b;
    }

    internal unsafe static std.jh* ConstructStringTreeUncheckedIterator(std.jh* b, std.iq._Node* @_Pnode, std.ip* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.hf* egb(std.hf* b)
    {
        eho((std.ji*)b);
        return b;
    }

    internal unsafe static std.ji* ConstructStringTreeUncheckedIterator(std.ji* b, std.iy._Node* @_Pnode, std.ix* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.hg* ege(std.hg* b)
    {
        ehp((std.jj*)b);
        return b;
    }

    internal unsafe static std.jj* ConstructStringTreeUncheckedIterator(std.jj* b, std.jf._Node* @_Pnode, std.je* @_Plist)
    {
        *(int*)b = (int)(nint)@_Pnode;
        return b;
    }

    internal unsafe static std.ic* StringTreeInsert(std.hm* b, std.ic* c, std.hd @_Where, std.hq* @_Val)
    {
        eiz(b, c, @_Where, eks((std.ig*)b, @_Val));
        return c;
    }

    internal unsafe static std.il* StringTreeInsert(std.hn* b, std.il* c, std.he @_Where, std.hs* @_Val)
    {
        ejb(b, c, @_Where, ekw((std.ip*)b, @_Val));
        return c;
    }

    internal unsafe static std.iv* StringTreeInsert(std.ho* b, std.iv* c, std.hf @_Where, std.ht* @_Val)
    {
        ejd(b, c, @_Where, ela((std.ix*)b, @_Val));
        return c;
    }

    internal unsafe static std.jc* StringTreeInsert(std.hp* b, std.jc* c, std.hg @_Where, std.hu* @_Val)
    {
        ejf(b, c, @_Where, ele((std.je*)b, @_Val));
        return c;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.hq* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.hs* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.ht* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* StringTreeValueKey(std.hu* @_Val)
    {
        return (ATL.CStringW*)(void*)@_Val;
    }

    internal unsafe static ATL.CStringW* eic(ATL.CStringW* @_Arg)
    {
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
