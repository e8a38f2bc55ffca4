/*
 * Gives flat, offset-based access to MFC-style objects for a controller programming tool: list and
 * array walks, dialog data exchange and control enabling, draw-view state fields, security values,
 * S-record layout, and a server connection that forwards some calls to a device connection. Each
 * method takes a raw object pointer and reads or writes fields at fixed byte offsets. Linked lists
 * share one node layout: next link first, previous link at +4, payload at +8. Dialog handlers
 * depend on order: the base OnInitDialog runs first, and UpdateData moves values between member
 * fields and the controls bound in DoDataExchange.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;

internal partial class Module1
{
    /// <summary>
    /// Both EventDoc queries pass the same int field at +0xd8 as the key; they differ only in which
    /// lookup they call.
    /// </summary>
    internal static unsafe uint EventDocQueryPrimaryValue(CEventDoc* pThis)
    {
        return QueryPrimaryValue(*(int*)((byte*)pThis + 0xd8));
    }

    internal static unsafe uint EventDocQuerySecondaryValue(CEventDoc* pThis)
    {
        return QuerySecondaryValue(*(int*)((byte*)pThis + 0xd8));
    }

    /// <summary>
    /// Walks fromList from its head pointer at +4, following each node's first field as the next
    /// link, and appends the string held at node+8 to toList. fromList is not modified. An empty
    /// source adds nothing.
    /// </summary>
    internal static unsafe void EventDocCopyStrings(CEventDoc* pThis, CStringList* toList, CStringList* fromList)
    {
        __POSITION* pos = *(__POSITION**)((byte*)fromList + 4);
        while (pos != null)
        {
            // The next link is read before the append, so the walk depends only on fromList's
            // links.
            CStringList.CNode* node = (CStringList.CNode*)pos;
            pos = *(__POSITION**)pos;
            StringListAddTail(toList, (ATL.CStringT*)((byte*)node + 8));
        }
    }

    /// <summary>
    /// Bounds-checks nIndex against the element count at +8, then indexes the data pointer at +4
    /// with 4-byte elements. With a count of 3, indexes 0 to 2 are accepted and 3 or -1 throws.
    /// </summary>
    internal static unsafe ATL.CStringT* StringArrayElementAt(CStringArray* pThis, int nIndex)
    {
        if (nIndex < 0 || nIndex >= *(int*)((byte*)pThis + 8))
        {
            AfxThrowInvalidArgException();
        }
        return (ATL.CStringT*)(*(byte**)((byte*)pThis + 4) + nIndex * 4);
    }

    internal static unsafe CDocTemplate* DocumentGetDocTemplate(CDocument* pThis)
    {
        return *(CDocTemplate**)((byte*)pThis + 40);
    }

    internal static unsafe void ExecutionStrategyReleaseName(CExecutionStrategy* pThis)
    {
        StringRelease((ATL.CStringT*)((byte*)pThis + 8));
    }

    /// <summary>
    /// Linear search of the object list that returns the first strategy whose ushort at +4 equals
    /// blockNum. Returns null when none matches or the list is empty.
    /// </summary>
    internal static unsafe CExecutionStrategy* ExecutionStrategyTableFindBlock(CExecutionStrategyTable* pThis, ushort blockNum)
    {
        __POSITION* pos = *(__POSITION**)((byte*)pThis + 4);
        while (pos != null)
        {
            CObList.CNode* node = (CObList.CNode*)pos;
            pos = *(__POSITION**)pos;
            // Dereferences each stored strategy pointer with no null check, so every entry in the
            // list must be a valid strategy.
            CExecutionStrategy* strategy = *(CExecutionStrategy**)((byte*)node + 8);
            if (*(ushort*)((byte*)strategy + 4) == blockNum)
            {
                return strategy;
            }
        }
        return null;
    }

    /// <summary>
    /// Returns 1 only when bytes 0 through 7 of dataPtr are all 0xff. It stops at the first other
    /// byte, so the bytes ff ff 00 give 0 after reading index 2. dataPtr must hold at least 8 bytes
    /// when they are all 0xff.
    /// </summary>
    internal static unsafe int ExecutionStrategyIsEmpty(CExecutionStrategy* pThis, CDeviceData* dataPtr)
    {
        int index = 0;

        while (DeviceDataGetByte(dataPtr, index) == 0xff)
        {
            index = index + 1;
            // The check runs after the increment, so the loop returns 1 only once index 7 has also
            // matched.
            if (7 < index)
            {
                return 1;
            }
        }
        return 0;
    }

    internal static unsafe int OleDateTimeFromSystemTime(ATL.COleDateTime* pThis, _SYSTEMTIME* systimeSrc)
    {
        return SystemTimeToOleDate(systimeSrc, (double*)pThis);
    }

    /// <summary>
    /// Binds eight controls, each at a 0x74-byte stride from +0x94, to their dialog IDs.
    /// OnInitDialog and UpdateControls rely on these offsets to enable and disable them.
    /// </summary>
    internal static unsafe void CreateFlashReleaseDlgDoDataExchange(CCreateFlashReleaseDlg* pThis, CDataExchange* pDX)
    {
        DDX_Control(pDX, 2, (CWnd*)((byte*)pThis + 0x94));
        DDX_Control(pDX, 1, (CWnd*)((byte*)pThis + 0x108));
        DDX_Control(pDX, 1556, (CWnd*)((byte*)pThis + 0x17C));
        DDX_Control(pDX, 1555, (CWnd*)((byte*)pThis + 0x1F0));
        DDX_Control(pDX, 1559, (CWnd*)((byte*)pThis + 0x264));
        DDX_Control(pDX, 1557, (CWnd*)((byte*)pThis + 0x2D8));
        DDX_Control(pDX, 1558, (CWnd*)((byte*)pThis + 0x34C));
        DDX_Control(pDX, 1560, (CWnd*)((byte*)pThis + 0x3C0));
    }

    internal static unsafe AFX_MSGMAP* CreateFlashReleaseDlgGetMessageMap(CCreateFlashReleaseDlg* pThis)
    {
        return CreateFlashReleaseDlgGetThisMessageMap();
    }

    /// <summary>
    /// Runs the base initialisation first so the controls are attached, then starts three controls
    /// disabled. UpdateControls re-enables them. Returns 1.
    /// </summary>
    internal static unsafe int CreateFlashReleaseDlgOnInitDialog(CCreateFlashReleaseDlg* pThis)
    {
        DialogOnInitDialog((CDialog*)pThis);
        WndEnableWindow((CWnd*)((byte*)pThis + 0x17C), 0);
        WndEnableWindow((CWnd*)((byte*)pThis + 0x264), 0);
        WndEnableWindow((CWnd*)((byte*)pThis + 0x3C0), 0);
        return 1;
    }

    /// <summary>
    /// Changes nothing unless option 0 of the handle at +0x434 is set. When it is set, the three
    /// controls enabled at start are disabled and the three disabled in OnInitDialog are enabled.
    /// </summary>
    internal static unsafe void CreateFlashReleaseDlgUpdateControls(CCreateFlashReleaseDlg* pThis)
    {
        if (QueryOption(*(int*)((byte*)pThis + 0x434), 0) != 0)
        {
            WndEnableWindow((CWnd*)((byte*)pThis + 0x1F0), 0);
            WndEnableWindow((CWnd*)((byte*)pThis + 0x2D8), 0);
            WndEnableWindow((CWnd*)((byte*)pThis + 0x34C), 0);
            WndEnableWindow((CWnd*)((byte*)pThis + 0x17C), 1);
            WndEnableWindow((CWnd*)((byte*)pThis + 0x264), 1);
            WndEnableWindow((CWnd*)((byte*)pThis + 0x3C0), 1);
        }
    }

    internal static unsafe void CreateFlashReleaseDlgOnOK(CCreateFlashReleaseDlg* pThis)
    {
        DialogOnOK((CDialog*)pThis);
    }

    internal static unsafe void FloatArrayEntryDestroy(CFloatArrayEntry* pThis)
    {
    }

    internal static unsafe CRuntimeClass* GoOfflineStateGetBaseClass()
    {
        return GetStateBaseRuntimeClass();
    }

    internal static unsafe CRuntimeClass* SetCmdCompleteStateGetBaseClass()
    {
        return GetCommandStateBaseRuntimeClass();
    }

    internal static unsafe void FloatArrayRemoveAll(CFloatArray* pThis)
    {
        FloatArrayRemoveRange(pThis, 0, *(int*)((byte*)pThis + 8));
    }

    /// <summary>
    /// Allocates 300 bytes and constructs a view layout in place. A null allocation yields null
    /// instead of a constructor call.
    /// </summary>
    internal static unsafe CObject* ViewLayoutCreateObject()
    {
        CViewLayout* memory = (CViewLayout*)@new(300u);
        bool constructed = false;
        CViewLayout* layout;

        try
        {
            if (memory == null)
            {
                layout = null;
            }
            else
            {
                layout = ViewLayoutConstruct(memory);
            }
            constructed = true;
        }
        finally
        {
            // The flag is set only after the constructor returns, so if the constructor throws,
            // this path frees the raw block before the exception continues.
            if (!constructed)
            {
                delegate*<void*, void> deleter = &OperatorDelete;
                ___CxxCallUnwindDelDtor(deleter, (void*)memory);
            }
        }
        return (CObject*)layout;
    }

    internal static unsafe CRuntimeClass* CreateTaskStructuresOfflineStateGetBaseClass()
    {
        return GetStateBaseRuntimeClass();
    }

    internal static unsafe CRuntimeClass* CreateTaskStructuresOnlineStateGetBaseClass()
    {
        return GetStateBaseRuntimeClass();
    }

    internal static unsafe CObject** ObArrayGetData(CObArray* pThis)
    {
        return *(CObject***)((byte*)pThis + 4);
    }

    /// <summary>
    /// Reads the signed short through the unsigned overload, reinterpreting the same 16 bits.
    /// </summary>
    internal static unsafe CArchive* ArchiveRead(CArchive* pThis, short* w)
    {
        return ArchiveRead(pThis, (ushort*)w);
    }

    /// <summary>
    /// Every control wrapper here takes the window handle from +32 of the CWnd, the same field
    /// WndGetSafeHwnd reads.
    /// </summary>
    internal static unsafe void EditSetSel(CEdit* pThis, int nStartChar, int nEndChar, int bNoScroll)
    {
        SendMessageW(*(HWND__**)((byte*)pThis + 32), 0xb1, (uint)nStartChar, nEndChar);
        // The second message is sent only when bNoScroll is zero.
        if (bNoScroll == 0)
        {
            SendMessageW(*(HWND__**)((byte*)pThis + 32), 0xb7, 0, 0);
        }
    }

    internal static unsafe void ListBoxResetContent(CListBox* pThis)
    {
        SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x184, 0, 0);
    }

    internal static unsafe int ListBoxGetListBoxInfo(CListBox* pThis)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x1b2, 0, 0);
    }

    /// <summary>
    /// The string pointer is cast to a 32-bit int for the message parameter, which fits the 32-bit
    /// layout used by these offsets.
    /// </summary>
    internal static unsafe int ListBoxInsertString(CListBox* pThis, int nIndex, char* lpszItem)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x181, (uint)nIndex, (int)lpszItem);
    }

    internal static unsafe int ListBoxGetSelItems(CListBox* pThis, int nMaxItems, int* rgIndex)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x191, (uint)nMaxItems, (int)rgIndex);
    }

    internal static unsafe int ListBoxGetSelCount(CListBox* pThis)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 400, 0, 0);
    }

    internal static unsafe int ListBoxDeleteString(CListBox* pThis, uint nIndex)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x182, nIndex, 0);
    }

    internal static unsafe int ListBoxSetSel(CListBox* pThis, int nIndex, int bSelect)
    {
        // bSelect goes in the first message parameter and nIndex in the second, the reverse of the
        // parameter order.
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x185, (uint)bSelect, nIndex);
    }

    internal static unsafe int ListBoxGetCount(CListBox* pThis)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0x18b, 0, 0);
    }

    internal static unsafe int EditSetReadOnly(CEdit* pThis, int bReadOnly)
    {
        return SendMessageW(*(HWND__**)((byte*)pThis + 32), 0xcf, (uint)bReadOnly, 0);
    }

    /// <summary>
    /// Binds the check box at 0x54a to both a control member and the int at +0x108, and binds the
    /// text at +0x10c to item 0x549.
    /// </summary>
    internal static unsafe void MessageDlgDoDataExchange(CMessageDlg* pThis, CDataExchange* pDX)
    {
        DDX_Control(pDX, 0x54a, (CWnd*)((byte*)pThis + 0x94));
        DDX_Check(pDX, 0x54a, (int*)((byte*)pThis + 0x108));
        DDX_Text(pDX, 0x549, (ATL.CStringT*)((byte*)pThis + 0x10c));
    }

    internal static unsafe int MessageDlgOnInitDialog(CMessageDlg* pThis)
    {
        DialogOnInitDialog((CDialog*)pThis);

        // The string at +0x110 becomes the dialog caption, but only when non-empty. An empty
        // string keeps the caption from the resource.
        ATL.CSimpleStringT* text = (ATL.CSimpleStringT*)((byte*)pThis + 0x110);
        if (!StringIsEmpty(text))
        {
            WndSetWindowText((CWnd*)pThis, StringGetPointer(text));
        }

        // In the same way, a non-empty string at +0x114 replaces the text of the control bound at
        // +0x94.
        text = (ATL.CSimpleStringT*)((byte*)pThis + 0x114);
        if (!StringIsEmpty(text))
        {
            WndSetWindowText((CWnd*)((byte*)pThis + 0x94), StringGetPointer(text));
        }

        // Pushes the member values, including the check state and the text at +0x10c, into the
        // controls after the overrides above.
        WndUpdateData((CWnd*)pThis, 0);
        return 1;
    }

    internal static unsafe void MessageDlgDestroy(CMessageDlg* pThis)
    {
    }

    internal static unsafe int DrawViewGetErrorOccurred(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x128);
    }

    internal static unsafe void DrawViewSetErrorOccurred(CDrawView* pThis, int occurred)
    {
        *(int*)((byte*)pThis + 0x128) = occurred;
    }

    /// <summary>
    /// Parses displayStr into the raw value at +4 and the float at +8, and returns 0 if parsing
    /// fails. On success with an IEEE-float base and engineering units, the parsed float is
    /// converted further before 1 is returned.
    /// </summary>
    internal static unsafe int NumberIOParse(CNumberIO* pThis, ATL.CStringT* displayStr, NumberBase @base, BlockIODataType type, CEngineerUnits* engUnits)
    {
        if (NumberIOParse(displayStr, @base, type, (uint*)((byte*)pThis + 4), (float*)((byte*)pThis + 8)) != 0)
        {
            if (@base == NumberBase.BASE_IEEEFLOAT && engUnits != null)
            {
                // Float types stay in float form. Every other type is turned back into a raw
                // integer from the converted float.
                if (type == BlockIODataType.IO_TYPE_FLOAT)
                {
                    *(float*)((byte*)pThis + 8) = EngineerUnitsConvertFloat(engUnits, *(float*)((byte*)pThis + 8));
                }
                else
                {
                    uint rawValue = EngineerUnitsConvertToRaw(engUnits, *(float*)((byte*)pThis + 8), 1);

                    *(int*)((byte*)pThis + 4) = (int)rawValue;
                    // For the 16-bit types and UINT8, the raw value is cut to its low 16 bits. For
                    // example, 0x12345 is stored as 0x2345. The UINT8 case is cut to 16 bits too,
                    // not to 8.
                    switch (type)
                    {
                        case BlockIODataType.IO_TYPE_UINT16:
                        case BlockIODataType.IO_TYPE_INT16:
                        case BlockIODataType.IO_TYPE_UINT8:
                            *(int*)((byte*)pThis + 4) = (ushort)rawValue;
                            break;
                    }
                }
            }
            return 1;
        }
        return 0;
    }

    /// <summary>
    /// Scales both coordinates and rounds by adding 0.5 before an int cast, which truncates toward
    /// zero. For example, 10 at zoom 1.25 gives 12.5 + 0.5 = 13, while -10 gives -12.5 + 0.5 = -12.
    /// Returns pThis so calls can be chained.
    /// </summary>
    internal static unsafe CPoint* PointScale(CPoint* pThis, CPoint* pt, float zoomFactor)
    {
        *(int*)pThis = (int)((float)(*(int*)pt) * (double)zoomFactor + 0.5);
        *(int*)((byte*)pThis + 4) = (int)((float)(*(int*)((byte*)pt + 4)) * (double)zoomFactor + 0.5);
        return pThis;
    }

    internal static unsafe CPoint* PointScale(CPoint* pThis, int x, int y, float zoomFactor)
    {
        *(int*)pThis = (int)((float)x * (double)zoomFactor + 0.5);
        *(int*)((byte*)pThis + 4) = (int)((float)y * (double)zoomFactor + 0.5);
        return pThis;
    }

    internal static unsafe void RamToFlashDlgDoDataExchange(CRamToFlashDlg* pThis, CDataExchange* pDX)
    {
        DDX_Control(pDX, 0x3e8, (CWnd*)((byte*)pThis + 0x94));
        DDX_Control(pDX, 0x3e9, (CWnd*)((byte*)pThis + 0x108));
    }

    internal static unsafe int RamToFlashDlgOnInitDialog(CRamToFlashDlg* pThis)
    {
        DialogOnInitDialog((CDialog*)pThis);
        return 1;
    }

    internal static unsafe void RamToFlashDlgOnOK(CRamToFlashDlg* pThis)
    {
        DialogOnOK((CDialog*)pThis);
    }

    /// <summary>
    /// Binds six controls at a 0x74-byte stride, the text at +0x3C0 to the same edit item 0x554,
    /// and the radio group starting at 0x54f to the int index at +0x3c4.
    /// </summary>
    internal static unsafe void SetSecurityDlgDoDataExchange(CSetSecurityDlg* pThis, CDataExchange* pDX)
    {
        DDX_Control(pDX, 1, (CWnd*)((byte*)pThis + 0x94));
        DDX_Control(pDX, 0x554, (CWnd*)((byte*)pThis + 0x108));
        DDX_Control(pDX, 0x553, (CWnd*)((byte*)pThis + 0x17C));
        DDX_Control(pDX, 0x552, (CWnd*)((byte*)pThis + 0x1F0));
        DDX_Control(pDX, 0x551, (CWnd*)((byte*)pThis + 0x264));
        DDX_Control(pDX, 0x550, (CWnd*)((byte*)pThis + 0x2D8));
        DDX_Control(pDX, 0x54f, (CWnd*)((byte*)pThis + 0x34C));
        DDX_Text(pDX, 0x554, (ATL.CStringT*)((byte*)pThis + 0x3C0));
        DDX_Radio(pDX, 0x54f, (int*)((byte*)pThis + 0x3c4));
    }

    internal static unsafe AFX_MSGMAP* SetSecurityDlgGetMessageMap(CSetSecurityDlg* pThis)
    {
        return SetSecurityDlgGetThisMessageMap();
    }

    /// <summary>
    /// Each radio handler first pulls the controls into the members, so the index at +0x3c4 is
    /// current before SetSecurityDlgUpdateLevel runs. All five handlers are identical.
    /// </summary>
    internal static unsafe void SetSecurityDlgOnClickRadio1(CSetSecurityDlg* pThis)
    {
        WndUpdateData((CWnd*)pThis, 1);
        SetSecurityDlgUpdateLevel(pThis);
    }

    internal static unsafe void SetSecurityDlgOnClickRadio2(CSetSecurityDlg* pThis)
    {
        WndUpdateData((CWnd*)pThis, 1);
        SetSecurityDlgUpdateLevel(pThis);
    }

    internal static unsafe void SetSecurityDlgOnClickRadio3(CSetSecurityDlg* pThis)
    {
        WndUpdateData((CWnd*)pThis, 1);
        SetSecurityDlgUpdateLevel(pThis);
    }

    internal static unsafe void SetSecurityDlgOnClickRadio4(CSetSecurityDlg* pThis)
    {
        WndUpdateData((CWnd*)pThis, 1);
        SetSecurityDlgUpdateLevel(pThis);
    }

    internal static unsafe void SetSecurityDlgOnClickRadio5(CSetSecurityDlg* pThis)
    {
        WndUpdateData((CWnd*)pThis, 1);
        SetSecurityDlgUpdateLevel(pThis);
    }

    internal static unsafe void SetSecurityDlgDestroy(CSetSecurityDlg* pThis)
    {
    }

    /// <summary>
    /// Draws four bytes from the system cryptographic RNG and reads them as an unsigned int,
    /// covering the full 0 to 0xFFFFFFFF range. A new provider is created and disposed on each
    /// call.
    /// </summary>
    private static uint NextSecureRandom()
    {
        byte[] bytes = new byte[4];
        using (RNGCryptoServiceProvider rng = new RNGCryptoServiceProvider())
        {
            rng.GetBytes(bytes);
        }
        return BitConverter.ToUInt32(bytes, 0);
    }

    /// <summary>
    /// Stores a fresh random value as the session key at +0xa4. The unsigned value is written
    /// through an int, keeping the same bits.
    /// </summary>
    internal static unsafe void SecurityCreateSessionKey(CSecurity* pThis)
    {
        *(int*)((byte*)pThis + 0xa4) = (int)NextSecureRandom();
    }

    internal static unsafe uint SecurityCreateRandomValue(CSecurity* pThis)
    {
        return NextSecureRandom();
    }

    /// <summary>
    /// Uses the byte pointed to by level as an index into the string array: data at +0x44, count at
    /// +0x48. A byte can't be negative, so in practice only the upper bound throws.
    /// </summary>
    internal static unsafe ATL.CStringT* SecurityGetCommandString(CSecurity* pThis, byte* level)
    {
        int index = *level;
        if (index < 0 || *(int*)((byte*)pThis + 0x48) <= index)
        {
            AfxThrowInvalidArgException();
        }
        return (ATL.CStringT*)(*(byte**)((byte*)pThis + 0x44) + index * 4);
    }

    internal static unsafe void SecurityWritePasswords(CSecurity* pThis, CDeviceWriteData* secData, int maxSize)
    {
        // Writes the current password list with a final flag of 0. SecurityWriteNewPasswords
        // writes the new list with flag 1.
        SecurityWritePasswords(pThis, secData, maxSize, SecurityGetPasswordList(pThis), 0);
    }

    /// <summary>
    /// A non-positive header size is returned unchanged. Otherwise 26 bytes per password and 30
    /// fixed bytes are added. With a header of 10 and 3 passwords, the result is 3*26 + 10 + 30 =
    /// 118.
    /// </summary>
    internal static unsafe int SecurityGetDataSize(CSecurity* pThis, CDeviceData* header)
    {
        int size = SecurityGetHeaderSize(pThis, header);
        if (0 < size)
        {
            size = m_numPasswords * 0x1a + size + 0x1e;
        }
        return size;
    }

    internal static unsafe void SecurityWriteNewPasswords(CSecurity* pThis, CDeviceWriteData* secData, int maxSize)
    {
        SecurityWritePasswords(pThis, secData, maxSize, SecurityGetNewPasswordList(pThis), 1);
    }

    internal static unsafe void SecurityReleaseString(CSecurity* pThis, ATL.CStringT* str)
    {
        StringRelease(str);
    }

    /// <summary>
    /// Clamps the stored level byte at +0x3c to at most 5, so 7 is reported as 5 while 0 to 5 pass
    /// through.
    /// </summary>
    internal static unsafe byte SecurityGetAccessLevel(CSecurity* pThis)
    {
        byte level = *((byte*)pThis + 0x3c);
        if (5 < level)
        {
            level = 5;
        }
        return level;
    }

    internal static unsafe long GetCurrentTime64(long* _Time)
    {
        return _time64(_Time);
    }

    /// <summary>
    /// The DrawView accessors below read and write fixed fields. +0xd8 holds the current block,
    /// +0xf4/+0xf8 the selected block and its type, +0x100 the selected I/O, +0x104 to +0x10c the
    /// target block, type and I/O, and +0x124 to +0x134 the flags.
    /// </summary>
    internal static unsafe int DrawViewGetViewMode(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x194);
    }

    internal static unsafe void DrawViewSetSelectedType(CDrawView* pThis, ItemSelected type)
    {
        *(int*)((byte*)pThis + 0xf8) = (int)type;
    }

    internal static unsafe void DrawViewSetSelectedBlock(CDrawView* pThis, CDraggableBlock* block)
    {
        *(CDraggableBlock**)((byte*)pThis + 0xf4) = block;
    }

    internal static unsafe void DrawViewSetOption(CDrawView* pThis, int value)
    {
        *(int*)((byte*)pThis + 0x134) = value;
    }

    internal static unsafe CProgramBlock* DrawViewGetCurrentBlock(CDrawView* pThis)
    {
        return *(CProgramBlock**)((byte*)pThis + 0xd8);
    }

    internal static unsafe void DrawViewSetCurrentBlock(CDrawView* pThis, CProgramBlock* block)
    {
        *(CProgramBlock**)((byte*)pThis + 0xd8) = block;
    }

    internal static unsafe int DrawViewGetSelectedIo(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x100);
    }

    internal static unsafe void DrawViewSetSelectedIo(CDrawView* pThis, int ioNum)
    {
        *(int*)((byte*)pThis + 0x100) = ioNum;
    }

    internal static unsafe void DrawViewSetTargetBlock(CDrawView* pThis, CDraggableBlock* block)
    {
        *(CDraggableBlock**)((byte*)pThis + 0x104) = block;
    }

    internal static unsafe void DrawViewSetTargetType(CDrawView* pThis, ItemSelected type)
    {
        *(int*)((byte*)pThis + 0x108) = (int)type;
    }

    internal static unsafe void DrawViewSetTargetIo(CDrawView* pThis, int ioNum)
    {
        *(int*)((byte*)pThis + 0x10c) = ioNum;
    }

    internal static unsafe void DrawViewSetPanning(CDrawView* pThis, int panning)
    {
        *(int*)((byte*)pThis + 0x124) = panning;
    }

    internal static unsafe int DrawViewIsMoving(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x12c);
    }

    internal static unsafe void DrawViewSetMoving(CDrawView* pThis, int moving)
    {
        *(int*)((byte*)pThis + 0x12c) = moving;
    }

    internal static unsafe int DrawViewGetVerticalExtent(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x17c);
    }

    internal static unsafe int DrawViewGetHorizontalExtent(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x178);
    }

    internal static unsafe int DrawViewGetSelecting(CDrawView* pThis)
    {
        return *(int*)((byte*)pThis + 0x130);
    }

    /// <summary>
    /// Ignores the event and returns itself, so the view stays in this state.
    /// </summary>
    internal static unsafe CViewCommandState* SelectEnterStateOnMouseEvent(CSelectEnterState* pThis, uint flags, CPoint point)
    {
        return (CViewCommandState*)pThis;
    }

    /// <summary>
    /// Zooms the view around the click point, then restores the cursor cached at +12 by
    /// OnMouseMove. The click handler therefore relies on a prior mouse-move having filled that
    /// field.
    /// </summary>
    internal static unsafe CViewCommandState* ZoomToPointStateOnLButtonUp(CZoomToPointState* pThis, uint flags, CPoint point)
    {
        DrawViewZoomToPoint(*(CDrawView**)((byte*)pThis + 8), point);
        SetCursor(*(HICON__**)((byte*)pThis + 12));
        return (CViewCommandState*)pThis;
    }

    /// <summary>
    /// Fetches the zoom cursor from the owning view at +8 and caches it at +12 before setting it,
    /// so OnLButtonUp can reapply it after the zoom redraw.
    /// </summary>
    internal static unsafe CViewCommandState* ZoomToPointStateOnMouseMove(CZoomToPointState* pThis, uint flags, CPoint point)
    {
        HICON__* hCursor = DrawViewGetCursor(*(CDrawView**)((byte*)pThis + 8), CursorType.CURSOR_ZOOM);
        *(HICON__**)((byte*)pThis + 12) = hCursor;
        SetCursor(hCursor);
        return (CViewCommandState*)pThis;
    }

    internal static unsafe CRuntimeClass* CreateTaskStructuresStateGetBaseClass()
    {
        return GetStateBaseRuntimeClass();
    }

    /// <summary>
    /// Many server-connection calls, like this one, return -1 or 0 without touching the device
    /// connection. Only the address table, memory read and write, max size, bridge and validity
    /// queries, and table-of-tables upload are forwarded.
    /// </summary>
    internal static unsafe short ServerConnectionConnect(CServerConnection* pThis)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionDisconnect(CServerConnection* pThis)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionCancel(CServerConnection* pThis)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionGetAddressTableAddress(CServerConnection* pThis, int* address, ushort* version, ushort* tableSize)
    {
        // The device connection is resolved from the handle stored at +4, the slot that
        // DeviceConnectionRootInit fills.
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).GetAddressTableAddress(address, version, tableSize);
    }

    internal static unsafe short ServerConnectionGetAddresses(CServerConnection* pThis, int* address1, int* address2, ushort cmd)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionSetAddresses(CServerConnection* pThis, int address1, int address2, ushort cmd)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionGetEthernetInfo(CServerConnection* pThis, int* ethernetInfo, ushort cmd)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionSetEthernetInfo(CServerConnection* pThis, int* ethernetInfo, ushort cmd)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionGetComInfo(CServerConnection* pThis, int* comInfo, ushort cmd)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionSetComInfo(CServerConnection* pThis, int* comInfo, ushort cmd)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionReadRegisters(CServerConnection* pThis, ushort startReg, ushort numRegs, byte* dataPtr, int numBytes)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionWriteRegisters(CServerConnection* pThis, ushort startReg, ushort numRegs, byte* dataPtr, int numBytes)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionReadCoils(CServerConnection* pThis, ushort startCoil, ushort numCoils, byte* dataPtr, int numBytes)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionWriteCoil(CServerConnection* pThis, ushort coilNumber, int coilState)
    {
        return -1;
    }

    /// <summary>
    /// Turns the verify flag at +8 into its inverse. After SetVerifyWrites(0), WriteMemory is
    /// called with noVerify = 1, and any non-zero flag gives noVerify = 0.
    /// </summary>
    internal static unsafe short ServerConnectionWriteMemory(CServerConnection* pThis, uint address, CDeviceWriteData* pDeviceData)
    {
        int noVerify = *(int*)((byte*)pThis + 8) == 0 ? 1 : 0;
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).WriteMemory(address, pDeviceData, noVerify);
    }

    internal static unsafe CDeviceData* ServerConnectionReadMemory(CServerConnection* pThis, uint address, int numBytes)
    {
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).ReadMemory(address, numBytes);
    }

    internal static unsafe short ServerConnectionCopyMemory(CServerConnection* pThis, uint fromAddress, uint toAddress, int numBytes)
    {
        return -1;
    }

    internal static unsafe short ServerConnectionFlush(CServerConnection* pThis)
    {
        return -1;
    }

    internal static unsafe void ServerConnectionStartMonitor(CServerConnection* pThis, IDispatch* pNotify, int* addressList, int pDoc, int timerInt, int readNow)
    {
    }

    internal static unsafe void ServerConnectionSetMonitorTimer(CServerConnection* pThis, IDispatch* pNotify, int timerInt)
    {
    }

    internal static unsafe void ServerConnectionSetPacketSizes(CServerConnection* pThis, int dgmSend, int dgmRecieve, int dpmSend)
    {
    }

    internal static unsafe void ServerConnectionSetVerifyWrites(CServerConnection* pThis, int verify)
    {
        *(int*)((byte*)pThis + 8) = verify;
    }

    internal static unsafe int ServerConnectionGetVerifyWrites(CServerConnection* pThis)
    {
        return *(int*)((byte*)pThis + 8);
    }

    internal static unsafe void ServerConnectionSetRetryCount(CServerConnection* pThis, short retryCount)
    {
    }

    internal static unsafe short ServerConnectionGetRetryCount(CServerConnection* pThis)
    {
        return 0;
    }

    internal static unsafe int ServerConnectionGetMaxDataSize(CServerConnection* pThis)
    {
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).GetMaxDataSize();
    }

    internal static unsafe void ServerConnectionSetTimeout(CServerConnection* pThis, int timeout)
    {
    }

    internal static unsafe int ServerConnectionGetTimeout(CServerConnection* pThis)
    {
        return 0;
    }

    internal static unsafe int ServerConnectionGetBridgeTableAddress(CServerConnection* pThis)
    {
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).BridgeTableAddress;
    }

    internal static unsafe int ServerConnectionGetTableOfTableSize(CServerConnection* pThis)
    {
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).TableOfTableSize;
    }

    internal static unsafe int ServerConnectionIsBridgeConnect(CServerConnection* pThis)
    {
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).IsBridgeConnect ? 1 : 0;
    }

    internal static unsafe int ServerConnectionIsValid(CServerConnection* pThis)
    {
        return GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).Valid ? 1 : 0;
    }

    /// <summary>
    /// Maps the connection's result to this interface's codes: exactly 1 becomes 0, and any other
    /// value becomes -1.
    /// </summary>
    internal static unsafe short ServerConnectionUploadTableOfTables(CServerConnection* pThis, CAddressList* addressList)
    {
        short result = -1;
        if (GetDeviceConnection((DeviceConnectionRoot*)((byte*)pThis + 4)).UploadTableOfTables(addressList) == 1)
        {
            result = 0;
        }
        return result;
    }

    /// <summary>
    /// Allocates a GCHandle with no target and stores its address in the first pointer slot. The
    /// server-connection methods later resolve the device connection from this slot.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecuritySafeCritical]
    internal static unsafe DeviceConnectionRoot* DeviceConnectionRootInit(DeviceConnectionRoot* pThis)
    {
        IntPtr handle = (IntPtr)GCHandle.Alloc(null);
        *(void**)pThis = handle.ToPointer();
        return pThis;
    }

    internal static unsafe uint SRecordGetLength(CSRecord* pThis)
    {
        return (uint)(*(int*)((byte*)pThis + 4));
    }

    internal static unsafe byte* SRecordGetData(CSRecord* pThis)
    {
        return *(byte**)((byte*)pThis + 12);
    }

    internal static unsafe int SRecordGetAddress(CSRecord* pThis)
    {
        return *(int*)((byte*)pThis + 16);
    }

    /// <summary>
    /// Writes the single byte at the index held in the int at +16, the same field SRecordGetAddress
    /// returns, growing the byte array at +8 as needed.
    /// </summary>
    internal static unsafe void SRecordAddData(CSRecord* pThis, byte* data)
    {
        ByteArraySetAtGrow((CByteArray*)((byte*)pThis + 8), *(int*)((byte*)pThis + 16), *data);
    }

    internal static unsafe void SRecordAddData(CSRecord* pThis, CByteArray* addData)
    {
        ByteArrayAppend((CByteArray*)((byte*)pThis + 8), addData);
    }

    internal static unsafe __POSITION* SRecordControlGetHeadPosition(CSRecordControl* pThis)
    {
        return *(__POSITION**)((byte*)pThis + 4);
    }

    /// <summary>
    /// Returns the record in the node at *pos and advances *pos to that node's next link, which
    /// becomes null after the tail. Throws if *pos is already null, so callers must stop when the
    /// position becomes null.
    /// </summary>
    internal static unsafe CSRecord* SRecordControlGetNext(CSRecordControl* pThis, __POSITION** pos)
    {
        CObList.CNode* node = (CObList.CNode*)*pos;
        if (node == null)
        {
            AfxThrowInvalidArgException();
        }
        *pos = *(__POSITION**)node;
        return *(CSRecord**)((byte*)node + 8);
    }

    /// <summary>
    /// Both boot addresses are offsets from the boot-control base at +0x24. A base of 0x8000 gives
    /// a flag address of 0x8006 and a length address of 0x8008.
    /// </summary>
    internal static unsafe uint SRecordControlGetBootFlagAddress(CSRecordControl* pThis)
    {
        return (uint)(*(int*)((byte*)pThis + 0x24) + 6);
    }

    internal static unsafe uint SRecordControlGetBootLengthAddress(CSRecordControl* pThis)
    {
        return (uint)(*(int*)((byte*)pThis + 0x24) + 8);
    }

    internal static unsafe void SRecordControlSetBootControl(CSRecordControl* pThis, uint bootCtrlAddress, uint bootCheckPtr, uint appCheckPtr)
    {
        *(int*)((byte*)pThis + 0x24) = (int)bootCtrlAddress;
        *(int*)((byte*)pThis + 0x28) = (int)bootCheckPtr;
        *(int*)((byte*)pThis + 0x2c) = (int)appCheckPtr;
    }

    /// <summary>
    /// Stores bootStart at +0x38, bootEnd at +0x3c and appEnd at +0x40. appStart is not stored.
    /// </summary>
    internal static unsafe void SRecordControlSetMemoryRanges(CSRecordControl* pThis, uint bootStart, uint bootEnd, uint appStart, uint appEnd)
    {
        *(int*)((byte*)pThis + 0x38) = (int)bootStart;
        *(int*)((byte*)pThis + 0x3c) = (int)bootEnd;
        *(int*)((byte*)pThis + 0x40) = (int)appEnd;
    }

    /// <summary>
    /// Returns 0xffffffff for an empty list. Otherwise it adds the address and length of the tail
    /// record and steps back by 2 or 4 depending on the flag at +0x30. Address 0x1000 and length
    /// 0x20 give 0x1020, then 0x101E with the flag set or 0x101C without it.
    /// </summary>
    internal static unsafe uint SRecordControlGetEndAddress(CSRecordControl* pThis)
    {
        uint endAddress = 0xffffffff;
        __POSITION* tail = *(__POSITION**)((byte*)pThis + 8);

        if (tail != null)
        {
            CSRecord* lastRecord = *(CSRecord**)((byte*)tail + 8);
            endAddress = (uint)(*(int*)((byte*)lastRecord + 16) + *(int*)((byte*)lastRecord + 4));
            if (*(int*)((byte*)pThis + 0x30) != 0)
            {
                endAddress = endAddress - 2;
            }
            else
            {
                endAddress = endAddress - 4;
            }
        }
        return endAddress;
    }

    /// <summary>
    /// Fills nine bytes, big-endian: a 4-byte destination address, then 2-byte count and command,
    /// then only the low byte of status. For example, 0x00123456 with count 0x10 starts 00 12 34 56
    /// 00 10. The buffer must hold at least 9 bytes.
    /// </summary>
    internal static unsafe void SRecordControlBuildHeader(CSRecordControl* pThis, byte* buffer, uint destAddress, ushort count, ushort cmd, ushort status)
    {
        uint highWord = destAddress >> 0x10;

        buffer[0] = (byte)(highWord >> 8);
        buffer[1] = (byte)highWord;
        buffer[2] = (byte)(destAddress >> 8);
        buffer[3] = (byte)destAddress;
        buffer[4] = (byte)(count >> 8);
        buffer[5] = (byte)count;
        buffer[6] = (byte)(cmd >> 8);
        buffer[7] = (byte)cmd;
        buffer[8] = (byte)status;
    }

    /// <summary>
    /// Moves *rPosition to the previous link at node+4, which is null at the head. It returns the
    /// address of the node's object slot, not the object. A null position throws.
    /// </summary>
    internal static unsafe CObject** ObListGetPrev(CObList* pThis, __POSITION** rPosition)
    {
        CObList.CNode* node = (CObList.CNode*)*rPosition;
        if (node == null)
        {
            AfxThrowInvalidArgException();
        }
        *rPosition = *(__POSITION**)((byte*)node + 4);
        return (CObject**)((byte*)node + 8);
    }

    internal static unsafe __POSITION* ObListGetTailPosition(CObList* pThis)
    {
        return *(__POSITION**)((byte*)pThis + 8);
    }

    internal static unsafe long TimeSpanGetTotalSeconds(ATL.CTimeSpan* pThis)
    {
        return *(long*)pThis;
    }

    internal static unsafe long TimeSpanGetTotalMinutes(ATL.CTimeSpan* pThis)
    {
        return *(long*)pThis / 60;
    }

    /// <summary>
    /// Works out seconds-within-minute with truncating division: 125 gives 125 - 120 = 5. A
    /// negative span gives a negative result, since -65 gives -65 - (-60) = -5.
    /// </summary>
    internal static unsafe int TimeSpanGetSeconds(ATL.CTimeSpan* pThis)
    {
        long span = *(long*)pThis;
        return (int)(span - ((span / 60) * 60));
    }

    internal static unsafe int DispatchMessage(tagMSG* lpMsg)
    {
        return DispatchMessageW(lpMsg);
    }

    internal static unsafe HWND__* WndGetSafeHwnd(CWnd* pThis)
    {
        return pThis == null ? null : *(HWND__**)((byte*)pThis + 32);
    }

    internal static unsafe byte* ByteArrayGetData(CByteArray* pThis)
    {
        return *(byte**)((byte*)pThis + 4);
    }

    /// <summary>
    /// Binds fifteen buttons and a check box at a 0x94- or 0x74-byte stride, the check state at
    /// +0x954 and the radio index at +0x958. Four consecutive bytes are bound from +0x95c to edit
    /// items. The third and fourth byte go to items 0x543 and 0x542, the reverse of their field
    /// order.
    /// </summary>
    internal static unsafe void StateDlgDoDataExchange(CStateDlg* pThis, CDataExchange* pDX)
    {
        DDX_Control(pDX, 0x8024, (CWnd*)((byte*)pThis + 0x94));
        DDX_Control(pDX, 0x528, (CWnd*)((byte*)pThis + 0x108));
        DDX_Control(pDX, 0x529, (CWnd*)((byte*)pThis + 0x19C));
        DDX_Control(pDX, 0xE147, (CWnd*)((byte*)pThis + 0x230));
        DDX_Control(pDX, 0x523, (CWnd*)((byte*)pThis + 0x2A4));
        DDX_Control(pDX, 0x524, (CWnd*)((byte*)pThis + 0x338));
        DDX_Control(pDX, 0x525, (CWnd*)((byte*)pThis + 0x3CC));
        DDX_Control(pDX, 0x527, (CWnd*)((byte*)pThis + 0x460));
        DDX_Control(pDX, 0x526, (CWnd*)((byte*)pThis + 0x4F4));
        DDX_Control(pDX, 0x51d, (CWnd*)((byte*)pThis + 0x588));
        DDX_Control(pDX, 0x51e, (CWnd*)((byte*)pThis + 0x61C));
        DDX_Control(pDX, 0x51f, (CWnd*)((byte*)pThis + 0x6B0));
        DDX_Control(pDX, 0x520, (CWnd*)((byte*)pThis + 0x744));
        DDX_Control(pDX, 0x521, (CWnd*)((byte*)pThis + 0x7D8));
        DDX_Control(pDX, 0x8023, (CWnd*)((byte*)pThis + 0x86C));
        DDX_Control(pDX, 0x412, (CWnd*)((byte*)pThis + 0x8E0));
        DDX_Check(pDX, 0x412, (int*)((byte*)pThis + 0x954));
        DDX_Radio(pDX, 0x410, (int*)((byte*)pThis + 0x958));
        byte* firstValue = (byte*)pThis + 0x95c;
        DDX_Text(pDX, 0x540, firstValue);
        // The 0 to 255 check covers the whole byte range, so it never rejects a stored value.
        // Out-of-range text is handled by the byte text exchange itself.
        DDV_MinMaxByte(pDX, *firstValue, 0, 0xff);
        byte* secondValue = (byte*)pThis + 0x95d;
        DDX_Text(pDX, 0x541, secondValue);
        DDV_MinMaxByte(pDX, *secondValue, 0, 0xff);
        byte* thirdValue = (byte*)pThis + 0x95e;
        DDX_Text(pDX, 0x543, thirdValue);
        DDV_MinMaxByte(pDX, *thirdValue, 0, 0xff);
        byte* fourthValue = (byte*)pThis + 0x95f;
        DDX_Text(pDX, 0x542, fourthValue);
        DDV_MinMaxByte(pDX, *fourthValue, 0, 0xff);
    }

    internal static unsafe AFX_MSGMAP* StateDlgGetMessageMap(CStateDlg* pThis)
    {
        return StateDlgGetThisMessageMap();
    }

    /// <summary>
    /// Sets bitmaps on the buttons, then maps the controller state at +0x964 to a radio index for
    /// +0x958. States 2 to 6 map to 1 to 5, state 7 maps to 0, and anything else gives -1, which
    /// selects no radio.
    /// </summary>
    internal static unsafe int StateDlgOnInitDialog(CStateDlg* pThis)
    {
        DialogOnInitDialog((CDialog*)pThis);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x108), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x19C), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x2A4), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x338), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x3CC), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x460), 0x7c, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x4F4), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x588), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x61C), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x6B0), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x744), 0x7b, 0);
        BkButtonSetBitmap((CBkButton*)((byte*)pThis + 0x7D8), 0x7b, 0);
        int ctrlState;

        switch (*(int*)((byte*)pThis + 0x964) - 2)
        {
            case 0:
                ctrlState = 1;
                break;
            case 1:
                ctrlState = 2;
                break;
            case 2:
                ctrlState = 3;
                break;
            case 3:
                ctrlState = 4;
                break;
            case 4:
                ctrlState = 5;
                break;
            case 5:
                ctrlState = 0;
                break;
            default:
                ctrlState = -1;
                break;
        }
        *(int*)((byte*)pThis + 0x958) = ctrlState;
        // The first UpdateData pushes the mapped radio index before the state and control
        // refreshes run, and the second UpdateData pushes whatever those refreshes changed.
        WndUpdateData((CWnd*)pThis, 0);
        StateDlgRefreshState(pThis);
        StateDlgRefreshControls(pThis);
        // The watch check box at +0x8E0 is enabled only when the stored controller state is 3.
        int watchEnabled = *(int*)((byte*)pThis + 0x964) == 3 ? 1 : 0;
        WndEnableWindow((CWnd*)((byte*)pThis + 0x8E0), watchEnabled);
        WndUpdateData((CWnd*)pThis, 0);
        return 1;
    }

    /// <summary>
    /// Pulls the controls into the members first, so the radio index at +0x958 reflects the user's
    /// choice. Index 0 to 5 maps to a controller state, and -1 or any other value falls back to
    /// CONNECTING.
    /// </summary>
    internal static unsafe void StateDlgOnApply(CStateDlg* pThis)
    {
        WndUpdateData((CWnd*)pThis, 1);

        ControllerState curControllerState;

        switch (*(int*)((byte*)pThis + 0x958))
        {
            case 0:
                curControllerState = ControllerState.DOWNLOAD_MODE;
                break;
            case 1:
                curControllerState = ControllerState.PROGRAM_STOPPED;
                break;
            case 2:
                curControllerState = ControllerState.PROGRAM_STOPPED_WATCH;
                break;
            case 3:
                curControllerState = ControllerState.PROGRAM_RUNNING;
                break;
            case 4:
                curControllerState = ControllerState.PROGRAM_RUNNING_MODIFY;
                break;
            case 5:
                curControllerState = ControllerState.PROGRAM_RUNNING_COMPARE;
                break;
            default:
                curControllerState = ControllerState.CONNECTING;
                break;
        }

        // Watch stays available only for the stopped-watch choice while the stored state is 3.
        // Otherwise the box is disabled, its check value is cleared, and that value is pushed back
        // to the control.
        if (curControllerState == ControllerState.PROGRAM_STOPPED_WATCH && *(int*)((byte*)pThis + 0x964) == 3)
        {
            WndEnableWindow((CWnd*)((byte*)pThis + 0x8E0), 1);
        }
        else
        {
            WndEnableWindow((CWnd*)((byte*)pThis + 0x8E0), 0);
            *(int*)((byte*)pThis + 0x954) = 0;
            WndUpdateData((CWnd*)pThis, 0);
        }

        // The control at +0x230 is disabled only when download mode is selected.
        int enable = curControllerState == ControllerState.DOWNLOAD_MODE ? 0 : 1;
        WndEnableWindow((CWnd*)((byte*)pThis + 0x230), enable);
    }

    internal static unsafe void StateDlgOnWatchClicked(CStateDlg* pThis)
    {
        // Reads the handle at +0x900, which is +32 within the watch check box at +0x8E0, and
        // queries that control. A zero reply enables the radio group at 0x410 and items 0x40c to
        // 0x40e, and any other reply disables them.
        int enable = SendMessageW(*(HWND__**)((byte*)pThis + 0x900), 0xf0, 0, 0) == 0 ? 1 : 0;
        WndEnableWindow(WndGetDlgItem((CWnd*)pThis, 0x410), enable);
        WndEnableWindow(WndGetDlgItem((CWnd*)pThis, 0x40c), enable);
        WndEnableWindow(WndGetDlgItem((CWnd*)pThis, 0x40d), enable);
        WndEnableWindow(WndGetDlgItem((CWnd*)pThis, 0x40e), enable);
    }
}
