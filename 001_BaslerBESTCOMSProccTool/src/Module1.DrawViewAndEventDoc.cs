/*
 * Helpers for a drawing view, its zoom and selection state, event-record documents, channel data
 * and configuration lists, each reading or writing fields at fixed byte offsets of the object
 * pointer it is given. The zoom-to-baseview mouse handlers change the cursor and return the view
 * command state the caller should use next: a newly built select state after a click, or the same
 * state on mouse move. The allocation helpers share one pattern: raw memory from @new, a
 * constructor call, and a finally block that frees the memory only if the constructor throws. Many
 * members forward to Win32 window and GDI calls, using the window handle at offset 32 or a
 * device-context handle at offset 4 or 8. Zoom steps, channel scaling and engineering-unit
 * conversion are the main computed parts, and the view's shift and control fields are set on key
 * down and cleared on key up.
 */
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.ccTool.App;
using static System.Math;

internal partial class Module1
{
    internal static unsafe CViewCommandState* ZoomToBaseviewEnterState_OnLButtonDown(CZoomToBaseviewEnterState* b, uint flags, CPoint point)
    {
        CDrawView* view = *(CDrawView**)((nint)b + 8);
        fnx(view, point);
        HICON__* cursor = DrawView_LoadCursor(view, (CursorType)11);
        *(HICON__**)((nint)b + 12) = cursor;
        SetCursor(cursor);
        // Raw memory only; the constructor below runs just when the block is non-null.
        CSelectEnterState* newState = (CSelectEnterState*)@new(16u);
        CSelectEnterState* result = null;
        // constructed turns true only after gdc returns normally. The finally block then frees the
        // raw block only when the constructor threw, so a built object is never released here.
        bool constructed = false;
        try
        {
            if (newState != null)
            {
                result = gdc(newState, (CWnd*)view);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                ___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)newState);
            }
        }
        return (CViewCommandState*)result;
    }

    /// <summary>
    /// Same exit path as the left click but without the fnx call, so the click point is not used.
    /// </summary>
    internal static unsafe CViewCommandState* ZoomToBaseviewEnterState_OnRButtonDown(CZoomToBaseviewEnterState* b, uint flags, CPoint point)
    {
        CDrawView* view = *(CDrawView**)((nint)b + 8);
        HICON__* cursor = DrawView_LoadCursor(view, (CursorType)11);
        *(HICON__**)((nint)b + 12) = cursor;
        SetCursor(cursor);
        CSelectEnterState* newState = (CSelectEnterState*)@new(16u);
        CSelectEnterState* result = null;
        bool constructed = false;
        try
        {
            if (newState != null)
            {
                result = gdc(newState, (CWnd*)view);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                ___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)newState);
            }
        }
        return (CViewCommandState*)result;
    }

    /// <summary>
    /// Runs on every move: it reloads cursor type 2, caches it at offset 12 and returns b itself,
    /// so the view stays in this state.
    /// </summary>
    internal static unsafe CViewCommandState* ZoomToBaseviewEnterState_OnMouseMove(CZoomToBaseviewEnterState* b, uint flags, CPoint point)
    {
        HICON__* cursor = DrawView_LoadCursor(*(CDrawView**)((nint)b + 8), (CursorType)2);
        *(HICON__**)((nint)b + 12) = cursor;
        SetCursor(cursor);
        return (CViewCommandState*)b;
    }

    /// <summary>
    /// Builds a 60-byte channel object through fjl. The memory is freed if the constructor throws,
    /// and null is returned if the allocation fails.
    /// </summary>
    internal static unsafe CObject* ChannelData_CreateObject()
    {
        CChannelData* channel = (CChannelData*)@new(60u);
        CChannelData* result = null;
        bool constructed = false;
        try
        {
            if (channel != null)
            {
                result = fjl(channel);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                ___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)channel);
            }
        }
        return (CObject*)result;
    }

    internal static unsafe CRuntimeClass* ChannelData_GetRuntimeClass()
    {
        return hot();
    }

    /// <summary>
    /// Swaps the offset field at 36 and returns the old one. For example, a stored 3 and *y of 7
    /// leave 7 in the field and return 3.
    /// </summary>
    internal static unsafe int ChannelData_SetOffset(CChannelData* b, int* y)
    {
        int previousOffset = *(int*)((nint)b + 36);
        *(int*)((nint)b + 36) = *y;
        return previousOffset;
    }

    /// <summary>
    /// Divides the value at 40 by the scale at 24, adds 0.5 and truncates, then adds the offset at
    /// 36. For example, 12.6 / 2 = 6.3 becomes 6 after rounding, and an offset of 3 gives 9. For a
    /// negative quotient the cast truncates toward zero, so -6.3 gives -5.
    /// </summary>
    internal static unsafe int ChannelData_GetPosition(CChannelData* b)
    {
        return (int)((double)*(float*)((nint)b + 40) / (double)*(float*)((nint)b + 24) + 0.5) + *(int*)((nint)b + 36);
    }

    internal static unsafe void ChannelData_SetHeight(CChannelData* b, uint* height)
    {
        // The bits are read as unsigned, so only an exact zero fails the test. The stored height
        // is never 0; a zero input becomes 1.
        uint newHeight = (uint)(*(int*)height);
        if (newHeight > 0u)
        {
            *(int*)((nint)b + 28) = (int)newHeight;
        }
        else
        {
            *(int*)((nint)b + 28) = 1;
        }
    }

    /// <summary>
    /// Height is (max at 48 − min at 44) / scale, plus 0.9 (as a float), then truncated, so any
    /// fraction above about 0.1 rounds up. For example, range 0..10 with scale 3 gives 3.33 + 0.9 =
    /// 4.23, so 4; range 0..9 with scale 3 gives 3.9, so 3.
    /// </summary>
    internal static unsafe void ChannelData_CalculateHeight(CChannelData* b)
    {
        *(uint*)((nint)b + 28) = (uint)(((double)*(float*)((nint)b + 48) - (double)*(float*)((nint)b + 44)) / *(float*)((nint)b + 24) + 0.8999999761581421);
    }

    /// <summary>
    /// Fills scale labels from the full height top = height × scale. Slot 0 gets top. Each inner
    /// slot divides top by a divisor that starts at 5 and grows by (max − 5) / count in integer
    /// division, then multiplies by 5. The last slot uses max as the divisor. Example: height 10,
    /// scale 2, count 4, max 25 gives top 20 and step 5, so the slots are 20, 10, 6.67 and 4. count
    /// must be non-zero, and a count of 2 or more writes exactly count slots.
    /// </summary>
    internal static unsafe void ChannelData_GetScales(CChannelData* b, CFloatArray* scales, int count, int max)
    {
        int index;
        float top;
        int divisor = 5;
        int last;
        int step = (max - 5) / count;
        // The height field is read as unsigned before it is multiplied by the scale at 24.
        top = (float)((double)(float)(double)(uint)(*(int*)((nint)b + 28)) * (double)*(float*)((nint)b + 24));
        fye(scales, 0, (float)(top / 5d * 5d));
        index = 1;
        last = count - 1;
        if (1 < last)
        {
            do
            {
                divisor = step + divisor;
                fye(scales, index, (float)((double)top / (double)(float)divisor * 5d));
                index = index + 1;
            } while (index < last);
        }
        fye(scales, index, (float)((double)top / (double)(float)max * 5d));
    }

    internal static unsafe CRuntimeClass* ChannelPlotOptions_GetRuntimeClass()
    {
        return hot();
    }

    /// <summary>
    /// Zeroes the two ints at 24 and 28 and leaves the rest untouched. Returns b so the call can be
    /// chained.
    /// </summary>
    internal static unsafe ChannelPlotOptions* ChannelPlotOptions_Init(ChannelPlotOptions* b)
    {
        *(int*)((nint)b + 24) = 0;
        *(int*)((nint)b + 24 + 4) = 0;
        return b;
    }

    /// <summary>
    /// A non-zero field at 8 is treated as the address of a linked object, and that object's string
    /// at its offset 4 is returned. Otherwise the cursor's own string at offset 4 is returned.
    /// </summary>
    internal static unsafe ATL.CStringW* EventCursor_GetLabel(CEventCursor* b)
    {
        uint linked = (uint)(*(int*)((nint)b + 8));
        if (linked != 0u)
        {
            return (ATL.CStringW*)(linked + 4u);
        }
        return (ATL.CStringW*)((nint)b + 4);
    }

    /// <summary>
    /// A hit means the point lies within 5 units of the stored position at 24/28 on both axes,
    /// which is an 11×11 square. For example, a cursor at (100,50) is hit by (104,45) but not by
    /// (106,50).
    /// </summary>
    internal static unsafe int EventCursor_HitTest(CEventCursor* b, CPoint* pt)
    {
        if (Abs(*(int*)pt - *(int*)((nint)b + 24)) <= 5 && Abs(*(int*)((nint)pt + 4) - *(int*)((nint)b + 28)) <= 5)
        {
            return 1;
        }
        else
        {
            return 0;
        }
    }

    internal static unsafe __POSITION* ConfigList_GetHeadPosition(CConfigList* b)
    {
        return *(__POSITION**)((nint)b + 4);
    }

    /// <summary>
    /// Works like the usual list walk. A null position throws through AfxThrowInvalidArgException.
    /// Otherwise pos advances to the node's first field, the next link, and the entry at node+8 is
    /// returned. After the last entry pos becomes null, which ends the caller's loop.
    /// </summary>
    internal static unsafe CConfigListEntry* ConfigList_GetNext(CConfigList* b, __POSITION** pos)
    {
        CObList.CNode* node = *(CObList.CNode**)pos;
        if (node == null)
        {
            AfxThrowInvalidArgException();
        }
        *(int*)pos = *(int*)node;
        return *(CConfigListEntry**)((nint)node + 8);
    }

    internal static unsafe void ConfigListEntry_ClearValue(CConfigListEntry* b)
    {
        hje((ATL.CStringW*)((nint)b + 16));
    }

    /// <summary>
    /// hkd maps the index to a node position. When it gives none, the result is null, not an
    /// exception.
    /// </summary>
    internal static unsafe CConfigListEntry* ConfigList_GetAt(CConfigList* b, int index)
    {
        __POSITION* position = hkd((CObList*)b, index);
        if (position != null)
        {
            return *(CConfigListEntry**)((nint)position + 8);
        }
        return null;
    }

    internal static unsafe void COEConstBlockList_AddBlock(CCOEConstBlockList* b, CCOEConstBlock* coeBlock)
    {
        hjb((CObList*)b, (CObject*)coeBlock);
    }

    /// <summary>
    /// Walks the node chain that starts at offset 12. The next link is read before the node's data
    /// is examined. Each input's name at +8 is compared through hjq, and the first zero result is
    /// returned. Duplicate names therefore resolve to the earliest node, and an empty list or no
    /// match gives null.
    /// </summary>
    internal static unsafe CCOEConstInput* COEConstBlock_FindInput(CCOEConstBlock* b, ATL.CStringW* inputName)
    {
        __POSITION* position = *(__POSITION**)((nint)b + 12);
        while (position != null)
        {
            CObList.CNode* node = (CObList.CNode*)position;
            position = *(__POSITION**)position;
            CCOEConstInput* input = *(CCOEConstInput**)((nint)node + 8);
            if (hjq((ATL.CStringW*)((nint)input + 8), hiw((ATL.CSimpleStringW*)inputName)) == 0)
            {
                return input;
            }
        }
        return null;
    }

    /// <summary>
    /// Linear search by the name at block+4, as in FindBlock's input lookup. When nothing matches
    /// and createNew is non-zero, a 56-byte block is built from the name by fld and passed to hjb
    /// on this list before it is returned, so a later lookup with the same name finds it. With
    /// createNew zero a miss returns null.
    /// </summary>
    internal static unsafe CCOEConstBlock* COEConstBlockList_FindBlock(CCOEConstBlockList* b, ATL.CStringW* blockName, int createNew)
    {
        __POSITION* position = *(__POSITION**)((nint)b + 4);
        while (position != null)
        {
            CObList.CNode* node = (CObList.CNode*)position;
            position = *(__POSITION**)position;
            CCOEConstBlock* block = *(CCOEConstBlock**)((nint)node + 8);
            if (hjq((ATL.CStringW*)((nint)block + 4), hiw((ATL.CSimpleStringW*)blockName)) == 0)
            {
                return block;
            }
        }
        if (createNew != 0)
        {
            CCOEConstBlock* newBlock = (CCOEConstBlock*)@new(56u);
            CCOEConstBlock* result = null;
            bool constructed = false;
            try
            {
                if (newBlock != null)
                {
                    result = fld(newBlock, blockName);
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    ___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)newBlock);
                }
            }
            hjb((CObList*)b, (CObject*)result);
            return result;
        }
        return null;
    }

    internal static unsafe void COEConstErrorDlg_DoDataExchange(CCOEConstErrorDlg* b, CDataExchange* pDX)
    {
        // Binds control ID 0x4F6 to the list-box member held at offset 148 of the dialog.
        DDX_Control(pDX, 0x4F6, (CWnd*)((nint)b + 148));
    }

    internal static unsafe int SendMessage(HWND__* hWnd, uint Msg, uint wParam, int lParam)
    {
        return SendMessageW(hWnd, Msg, wParam, lParam);
    }

    internal static unsafe int ListBox_AddString(CListBox* b, char* lpszItem)
    {
        // 0x180 is LB_ADDSTRING. The return is the new item's zero-based index, or a negative
        // LB_ERR or LB_ERRSPACE code. The string pointer is passed as a 32-bit lParam.
        return SendMessageW(*(HWND__**)((nint)b + 32), 0x180u, 0u, (int)(nint)lpszItem);
    }

    internal static unsafe void ProgramBlockIO_SetSelected(CProgramBlockIO* b, int selected)
    {
        *(int*)((nint)b + 172) = selected;
    }

    /// <summary>
    /// This context keeps the item type and IO number at 24 and 28. The selected-item context below
    /// uses 20 and 24 for the same pair.
    /// </summary>
    internal static unsafe ItemSelected ProgramBlockIOContext_GetItemType(CProgramBlockIOContext* b)
    {
        return (ItemSelected)(*(int*)((nint)b + 24));
    }

    internal static unsafe int ProgramBlockIOContext_GetIoNumber(CProgramBlockIOContext* b)
    {
        return *(int*)((nint)b + 28);
    }

    internal static unsafe CDraggableBlock* SelectedItemContext_GetBlock(CSelectedItemContext* b)
    {
        return *(CDraggableBlock**)((nint)b + 4);
    }

    internal static unsafe ItemSelected SelectedItemContext_GetItemType(CSelectedItemContext* b)
    {
        return (ItemSelected)(*(int*)((nint)b + 20));
    }

    internal static unsafe int SelectedItemContext_GetIoNumber(CSelectedItemContext* b)
    {
        return *(int*)((nint)b + 24);
    }

    internal static unsafe void FCAdminDoc_SetEnabled(CFCAdminDoc* b, int set)
    {
        *(int*)((nint)b + 976) = set;
    }

    internal static unsafe int FCAdminDoc_GetPageWidth(CFCAdminDoc* b)
    {
        return *(int*)((nint)b + 968);
    }

    internal static unsafe int FCAdminDoc_GetPageHeight(CFCAdminDoc* b)
    {
        return *(int*)((nint)b + 972);
    }

    internal static unsafe void FCAdminDoc_SetScaleX(CFCAdminDoc* b, float* set)
    {
        *(float*)((nint)b + 984) = *set;
    }

    internal static unsafe void FCAdminDoc_SetScaleY(CFCAdminDoc* b, float* set)
    {
        *(float*)((nint)b + 988) = *set;
    }

    internal static unsafe int FCAdminDoc_GetConfirm(CFCAdminDoc* b)
    {
        return *(int*)((nint)b + 1236);
    }

    internal static unsafe void FCAdminDoc_SetConfirm(CFCAdminDoc* b, int confirm)
    {
        *(int*)((nint)b + 1236) = confirm;
    }

    internal static unsafe ViewCommandType ViewCommandState_GetType(CViewCommandState* b)
    {
        return (ViewCommandType)(*(int*)((nint)b + 4));
    }

    internal static unsafe int DrawView_GetMapMode(CDrawView* b)
    {
        return *(int*)((nint)b + 312);
    }

    internal static unsafe CSize* DrawView_GetTotalSize(CDrawView* b)
    {
        // Returns the address of the size stored inside the view, not a copy, so writes through it
        // change the view.
        return (CSize*)((nint)b + 316);
    }

    internal static unsafe CFCAdminDoc* DrawView_GetDocument(CDrawView* b)
    {
        return *(CFCAdminDoc**)((nint)b + 176);
    }

    /// <summary>
    /// The four selection setters write adjacent view fields at 540–552 and do not repaint.
    /// </summary>
    internal static unsafe void DrawView_SetSelectedItemType(CDrawView* b, ItemSelected type)
    {
        *(int*)((nint)b + 544) = (int)type;
    }

    internal static unsafe void DrawView_SetSelectedIoNumber(CDrawView* b, int ioNum)
    {
        *(int*)((nint)b + 548) = ioNum;
    }

    internal static unsafe void DrawView_SetSelectedBlock(CDrawView* b, CDraggableBlock* block)
    {
        *(CDraggableBlock**)((nint)b + 540) = block;
    }

    internal static unsafe void DrawView_SetSelectionValue(CDrawView* b, int value)
    {
        *(int*)((nint)b + 552) = value;
    }

    internal static unsafe void DrawView_SetUserAreaComment(CDrawView* b, CUserAreaCommentInfo* value)
    {
        *(CUserAreaCommentInfo**)((nint)b + 604) = value;
    }

    /// <summary>
    /// Zeroes the page number and the four ints at 4–16, and sets both scale factors to 1 so a new
    /// layout is unscaled. Returns b for chaining.
    /// </summary>
    internal static unsafe CPageLayout* PageLayout_Construct(CPageLayout* b)
    {
        *(int*)b = 0;
        *(int*)((nint)b + 4) = 0;
        *(int*)((nint)b + 4 + 4) = 0;
        *(int*)((nint)b + 4 + 8) = 0;
        *(int*)((nint)b + 4 + 12) = 0;
        *(float*)((nint)b + 20) = 1f;
        *(float*)((nint)b + 24) = 1f;
        return b;
    }

    internal static unsafe void PageLayout_SetPageNumber(CPageLayout* b, int pageNumber)
    {
        *(int*)b = pageNumber;
    }

    internal static unsafe void PageLayout_SetScaleX(CPageLayout* b, float scaleFactor)
    {
        *(float*)((nint)b + 20) = scaleFactor;
    }

    internal static unsafe void PageLayout_SetScaleY(CPageLayout* b, float scaleFactor)
    {
        *(float*)((nint)b + 24) = scaleFactor;
    }

    internal static unsafe AFX_MSGMAP* DrawView_GetMessageMap(CDrawView* b)
    {
        return fnf();
    }

    internal static unsafe void DrawView_OnPrepareDC(CDrawView* b, CDC* pDC, CPrintInfo* pInfo)
    {
        hqb((CScrollView*)b, pDC, pInfo);
    }

    internal static unsafe void DrawView_DrawDiagram(CDrawView* b, CDC* pDC, DrawParams* @params)
    {
        // The document and the configuration type held at view offset 272 are passed to dus, and
        // its result is drawn into pDC with the given parameters.
        UserAreaCommentInfoTableDraw(dus(*(CFCAdminDoc**)((nint)b + 176), (ConfigurationTypeLegacy)(*(int*)((nint)b + 272))), pDC, @params);
    }

    internal static unsafe int DrawView_OnEraseBkgnd(CDrawView* b, CDC* pDC)
    {
        // Returning 0 from background erasing tells Windows that nothing was erased here.
        return 0;
    }

    internal static unsafe CPoint* DrawView_ScalePoint(CDrawView* b, CPoint* c, int x, int y)
    {
        // Uses the current zoom factor at offset 328, writes the result into c and returns c.
        gam(c, x, y, *(float*)((nint)b + 328));
        return c;
    }

    internal static unsafe void DrawView_ZoomIn(CDrawView* b)
    {
        // Each step multiplies the zoom by 1.5 and caps it at 2. For example, 1.0 becomes 1.5, 1.5
        // becomes 2.25 and is capped to 2, and further steps stay at 2. foa then applies the
        // value.
        float zoomCeiling = *(float*)((nint)b + 328) * 1.5f;
        if (zoomCeiling > 2f)
        {
            zoomCeiling = 2f;
        }
        foa(b, zoomCeiling);
    }

    internal static unsafe void DrawView_ZoomIn(CDrawView* b, CPoint point)
    {
        // Same 1.5 step and cap of 2, but fnv applies it around the given point.
        float zoomCeiling = *(float*)((nint)b + 328) * 1.5f;
        if (zoomCeiling > 2f)
        {
            zoomCeiling = 2f;
        }
        fnv(b, point, zoomCeiling);
    }

    internal static unsafe void DrawView_ZoomOut(CDrawView* b)
    {
        // Divides the zoom by 1.5. When the result drops below the minimum at offset 288, fny(b,
        // 0) is called instead of applying a clamped value. For example, with a minimum of 0.5, a
        // zoom of 0.6 gives 0.4, which goes to fny.
        float zoom = *(float*)((nint)b + 328) / 1.5f;
        if ((double)zoom < (double)*(float*)((nint)b + 288))
        {
            fny(b, 0);
        }
        else
        {
            foa(b, zoom);
        }
    }

    internal static unsafe void DrawView_ZoomOut(CDrawView* b, CPoint point)
    {
        // Unlike the pointless overload, this one clamps to the minimum at 288 and always applies
        // it around the point through fnv.
        float zoom = *(float*)((nint)b + 328) / 1.5f;
        if ((double)zoom < (double)*(float*)((nint)b + 288))
        {
            zoom = *(float*)((nint)b + 288);
        }
        fnv(b, point, zoom);
    }

    internal static unsafe void DrawView_SetDisplayFlag(CDrawView* b, int value)
    {
        *(int*)((nint)b + 400) = value;
        // Invalidates the whole client area with background erase so the change is drawn.
        InvalidateRect(*(HWND__**)((nint)b + 32), null, 1);
    }

    internal static unsafe void DrawView_SetUserDescriptionMode(CDrawView* b, ViewUserDscMode value)
    {
        *(int*)((nint)b + 416) = (int)value;
        InvalidateRect(*(HWND__**)((nint)b + 32), null, 1);
    }

    internal static unsafe void DrawView_OnKeyDown(CDrawView* b, uint nChar, uint nRepCnt, uint nFlags)
    {
        // 0x10 is VK_SHIFT and 0x11 is VK_CONTROL. The shift field at 380 and the control field at
        // 376 are set before the managed handler runs, so handlers already see the new key state.
        switch (nChar)
        {
            case 0x10u:
            {
                *(int*)((nint)b + 380) = 1;
                break;
            }
            case 0x11u:
            {
                *(int*)((nint)b + 376) = 1;
                break;
            }
        }
        // The managed events object is found through the GCHandle stored at view offset 172. hod
        // runs after it.
        GetDrawViewEvents((GcRootDrawViewEvents*)((nint)b + 172)).OnKeyDown(nChar, nRepCnt, nFlags);
        hod((CWnd*)b);
    }

    internal static unsafe void DrawView_OnKeyUp(CDrawView* b, uint nChar, uint nRepCnt, uint nFlags)
    {
        // Clears the same shift and control fields that key down sets, again before the managed
        // handler runs.
        switch (nChar)
        {
            case 0x10u:
            {
                *(int*)((nint)b + 380) = 0;
                break;
            }
            case 0x11u:
            {
                *(int*)((nint)b + 376) = 0;
                break;
            }
        }
        GetDrawViewEvents((GcRootDrawViewEvents*)((nint)b + 172)).OnKeyUp(nChar, nRepCnt, nFlags);
        hod((CWnd*)b);
    }

    internal static unsafe void DrawView_OnRButtonDown(CDrawView* b, uint nFlags, CPoint point)
    {
        // Only the managed handler sees right clicks; the view itself keeps no state for them.
        GetDrawViewEvents((GcRootDrawViewEvents*)((nint)b + 172)).OnRButtonDown((int)nFlags, point);
    }

    internal static unsafe void DrawView_OnLButtonDblClk(CDrawView* b, uint nFlags, CPoint point)
    {
    }

    internal static unsafe void DrawView_OnRButtonUp(CDrawView* b, uint nFlags, CPoint point)
    {
    }

    internal static unsafe void DrawView_OnMButtonDown(CDrawView* b, uint nFlags, CPoint point)
    {
    }

    internal static unsafe void DrawView_ToggleInputConnection(CDrawView* b, CProgramBlock* block, uint* inputNum)
    {
        // Toggles one input's connection under the configuration type held at view offset 272,
        // records the change in the document, and repaints the view.
        int configType;
        CProgramBlockInput* input = ProgramBlockGetInput(block, *(int*)inputNum);
        int connected = ProgramBlockInputIsConnected(input, (ConfigurationTypeLegacy)(*(int*)((nint)b + 272)));
        // fcj receives 1 when the input was unconnected before the toggle and 0 when it was
        // connected.
        int wireCut = connected != 0 ? 0 : 1;
        fcj(input, (ConfigurationTypeLegacy)(*(int*)((nint)b + 272)), wireCut);
        // Type 0 records the change through AdminDocSetModifiedFlag. Types 1 and 2 pass the input and the block field
        // at offset 148 to dqt. Any other type records nothing.
        switch (*(int*)((nint)b + 272))
        {
            case 0:
            {
                AdminDocSetModifiedFlag(*(CFCAdminDoc**)((nint)b + 176), 1);
                break;
            }
            case 1:
            case 2:
            {
                configType = *(int*)((nint)b + 272);
                dqt(*(CFCAdminDoc**)((nint)b + 176), (ConfigurationTypeLegacy)configType, input, *(ushort*)((nint)block + 148));
                break;
            }
        }
        // Uses the state read before fcj, so dre runs only for inputs that were unconnected before
        // this toggle.
        if (connected == 0)
        {
            dre(*(CFCAdminDoc**)((nint)b + 176), (ConfigurationTypeLegacy)(*(int*)((nint)b + 272)), block, inputNum);
        }
        InvalidateRect(*(HWND__**)((nint)b + 32), null, 1);
    }

    internal static unsafe void DrawView_StartInputBlinkTimer(CDrawView* b, CProgramBlock* block, int inputNum)
    {
        // The timer is killed before it is set, so the 250 ms period restarts from now. The null
        // callback makes Windows post WM_TIMER to the view window. The block at 364, input at 368
        // and counter at 360 are reset to 0.
        KillTimer(*(HWND__**)((nint)b + 32), 1u);
        SetTimer(*(HWND__**)((nint)b + 32), 1u, 250u, null);
        *(CProgramBlock**)((nint)b + 364) = block;
        *(int*)((nint)b + 368) = inputNum;
        *(int*)((nint)b + 360) = 0;
    }

    internal static unsafe void DrawView_StartIoBlinkTimer(CDrawView* b, CProgramBlock* block, int ioNum, ItemSelected type)
    {
        // Uses timer ID 2, but the same target fields at 364, 368 and 360 as the input blink
        // timer. Starting either timer retargets the other. The item type is also stored at 372.
        KillTimer(*(HWND__**)((nint)b + 32), 2u);
        SetTimer(*(HWND__**)((nint)b + 32), 2u, 250u, null);
        *(CProgramBlock**)((nint)b + 364) = block;
        *(int*)((nint)b + 368) = ioNum;
        *(int*)((nint)b + 372) = (int)type;
        *(int*)((nint)b + 360) = 0;
    }

    internal static unsafe void DrawView_GetConnectionPoints(CDrawView* b, CObArray* connectionPoints)
    {
    }

    internal static unsafe __POSITION* DrawView_GetSelectionHeadPosition(CDrawView* b)
    {
        return *(__POSITION**)((nint)b + 456);
    }

    internal static unsafe HICON__* DrawView_LoadCursor(CDrawView* b, CursorType type)
    {
        // The view argument is not read. The cursor comes from the instance handle at offset 4 of
        // the module state.
        return AppGetCursor(*(HINSTANCE__**)((nint)AfxGetModuleState() + 4), type);
    }

    internal static unsafe void DrawView_UpdateUserArea(CDrawView* b)
    {
    }

    internal static unsafe void DrawView_SetHighlightEnabled(CDrawView* b, int value)
    {
        *(int*)((nint)b + 404) = value;
        // Enabling only stores the flag. Disabling also calls fpl.
        if (value == 0)
        {
            fpl(b);
        }
    }

    internal static unsafe void DrawView_SetShowPageBorders(CDrawView* b, int value)
    {
        *(int*)((nint)b + 324) = value;
        InvalidateRect(*(HWND__**)((nint)b + 32), null, 1);
    }

    internal static unsafe void DrawView_InsertSymbol(CDrawView* b, SymbolType symbol)
    {
        fqf(b, symbol, 0, 0);
    }

    internal static unsafe CDrawView* DrawView_GetActiveView(CDrawView* b)
    {
        // A zero flag at 184 means the view itself is active. Otherwise the view pointer stored at
        // 188 is returned.
        if (*(int*)((nint)b + 184) == 0)
        {
            return b;
        }
        return *(CDrawView**)((nint)b + 188);
    }

    internal static unsafe void DrawView_OnSize(CDrawView* b, uint nType, int cx, int cy)
    {
        // The base scroll-view size handling runs first, then fnq(b, 0).
        hpm((CScrollView*)b, nType, cx, cy);
        fnq(b, 0);
    }

    internal static unsafe CPageLayout* DrawView_GetPageLayout(CDrawView* b, int pageNumber)
    {
        // Page numbers are one-based, so page 1 reads element 0 of the array at 584. Zero gives
        // null, as does any number above either limit field at 556 or 592.
        if (pageNumber <= *(int*)((nint)b + 556) && *(int*)((nint)b + 592) >= pageNumber && pageNumber != 0)
        {
            return *(CPageLayout**)dcf((CObArray*)((nint)b + 584), pageNumber - 1);
        }
        else
        {
            return null;
        }
    }

    internal static unsafe void DrawView_ClearPageLayouts(CDrawView* b)
    {
        *(int*)((nint)b + 204) = 0;
        // Resets the field at 204 to 0 and calls hov on the layout array at 584 with 0 and -1.
        hov((CObArray*)((nint)b + 584), 0, -1);
    }

    [System.Security.SecuritySafeCritical]
    internal static unsafe DrawViewEvents GetDrawViewEvents(GcRootDrawViewEvents* b)
    {
        // The first pointer-sized value at b is the integer form of a GCHandle. A zero value makes
        // the conversion throw, and a target of another type makes the cast throw. The handle is
        // not freed here.
        nint handleValue = new nint(*(void**)b);
        GCHandle handle = (GCHandle)handleValue;
        return (DrawViewEvents)handle.Target;
    }

    internal static unsafe int CDC_Escape(CDC* b, int nEscape, int nCount, sbyte* lpszInData, void* lpOutData)
    {
        return Escape(*(HDC__**)((nint)b + 4), nEscape, nCount, lpszInData, lpOutData);
    }

    internal static unsafe int CDC_DrawTextEx(CDC* b, char* lpszString, int nCount, tagRECT* lpRect, uint nFormat, tagDRAWTEXTPARAMS* lpDTParams)
    {
        return DrawTextExW(*(HDC__**)((nint)b + 4), lpszString, nCount, lpRect, nFormat, lpDTParams);
    }

    internal static unsafe int CDC_DrawText(CDC* b, char* lpszString, int nCount, tagRECT* lpRect, uint nFormat)
    {
        return DrawTextW(*(HDC__**)((nint)b + 4), lpszString, nCount, lpRect, nFormat);
    }

    internal static unsafe CSize* CDC_TabbedTextOut(CDC* b, CSize* c, int x, int y, char* lpszString, int nCount, int nTabPositions, int* lpnTabStopPositions, int nTabOrigin)
    {
        // TabbedTextOutW packs the text width in the low word and the height in the high word.
        // Each is sign-extended through a short. For example, 0x00100050 gives cx 80 and cy 16.
        uint extent = (uint)TabbedTextOutW(*(HDC__**)((nint)b + 4), x, y, lpszString, nCount, nTabPositions, lpnTabStopPositions, nTabOrigin);
        *(int*)c = (short)extent;
        *(int*)((nint)c + 4) = (short)(extent >> 16);
        return c;
    }

    internal static unsafe int CDC_ExtTextOut(CDC* b, int x, int y, uint nOptions, tagRECT* lpRect, char* lpszString, uint nCount, int* lpDxWidths)
    {
        return ExtTextOutW(*(HDC__**)((nint)b + 4), x, y, nOptions, lpRect, lpszString, nCount, lpDxWidths);
    }

    internal static unsafe int CDC_TextOut(CDC* b, int x, int y, char* lpszString, int nCount)
    {
        return TextOutW(*(HDC__**)((nint)b + 4), x, y, lpszString, nCount);
    }

    internal static unsafe int CDC_RectVisible(CDC* b, tagRECT* lpRect)
    {
        return RectVisible(*(HDC__**)((nint)b + 4), lpRect);
    }

    internal static unsafe int CDC_PtVisible(CDC* b, int x, int y)
    {
        return PtVisible(*(HDC__**)((nint)b + 4), x, y);
    }

    internal static unsafe int CRect_IsRectEmpty(CRect* b)
    {
        return IsRectEmpty((tagRECT*)b);
    }

    internal static float ceilf(float _X)
    {
        // Rounds up through double. For example, 2.1f gives 3 and -2.1f gives -2.
        return (float)Ceiling((double)_X);
    }

    internal static float ceil(float _X)
    {
        return (float)Ceiling((double)_X);
    }

    internal static unsafe int CWnd_ReleaseDC(CWnd* b, CDC* pDC)
    {
        return ReleaseDC(*(HWND__**)((nint)b + 32), *(HDC__**)((nint)pDC + 4));
    }

    internal static unsafe HENHMETAFILE__* CMetaFileDC_Close(CMetaFileDC* b)
    {
        // CloseEnhMetaFile returns the finished metafile handle, which the caller must later
        // release with DeleteEnhMetaFile.
        return CloseEnhMetaFile(hpq((CDC*)b));
    }

    internal static unsafe int CMetaFileDC_CreateEnhanced(CMetaFileDC* b, CDC* pDCRef, char* lpszFileName, tagRECT* lpBounds, char* lpszDescription)
    {
        HDC__* referenceDC;
        // A null reference DC passes a null handle, and GDI then uses the display as the reference
        // device.
        if (pDCRef == null)
        {
            referenceDC = null;
        }
        else
        {
            referenceDC = *(HDC__**)((nint)pDCRef + 4);
        }
        // The new metafile DC handle is passed to hoa with this object, and hoa's result is
        // returned.
        return hoa((CDC*)b, CreateEnhMetaFileW(referenceDC, lpszFileName, lpBounds, lpszDescription));
    }

    internal static unsafe int CDC_GetDeviceCaps(CDC* b, int nIndex)
    {
        // Reads the device-context handle at offset 8, where the text wrappers above use offset 4.
        // DPtoLP and GetMapMode below also read offset 8.
        return GetDeviceCaps(*(HDC__**)((nint)b + 8), nIndex);
    }

    internal static unsafe void CWnd_BringWindowToTop(CWnd* b)
    {
        BringWindowToTop(*(HWND__**)((nint)b + 32));
    }

    internal static unsafe int CRect_UnionRect(CRect* b, tagRECT* lpRect1, tagRECT* lpRect2)
    {
        return UnionRect((tagRECT*)b, lpRect1, lpRect2);
    }

    internal static unsafe int CWnd_KillTimer(CWnd* b, uint nIDEvent)
    {
        return KillTimer(*(HWND__**)((nint)b + 32), nIDEvent);
    }

    internal static unsafe void CWnd_OnKeyDown(CWnd* b, uint nChar, uint nRepCnt, uint nFlags)
    {
        hod(b);
    }

    internal static unsafe void CWnd_OnKeyUp(CWnd* b, uint nChar, uint nRepCnt, uint nFlags)
    {
        hod(b);
    }

    internal static unsafe void CWnd_Invalidate(CWnd* b, int bErase)
    {
        InvalidateRect(*(HWND__**)((nint)b + 32), null, bErase);
    }

    internal static unsafe void CDC_DPtoLP(CDC* b, tagPOINT* lpPoints, int nCount)
    {
        DPtoLP(*(HDC__**)((nint)b + 8), lpPoints, nCount);
    }

    internal static unsafe void CWnd_GetWindowRect(CWnd* b, tagRECT* lpRect)
    {
        GetWindowRect(*(HWND__**)((nint)b + 32), lpRect);
    }

    internal static unsafe void CWnd_GetClientRect(CWnd* b, tagRECT* lpRect)
    {
        GetClientRect(*(HWND__**)((nint)b + 32), lpRect);
    }

    internal static unsafe void CDC_DPtoLP(CDC* b, tagRECT* lpRect)
    {
        // A RECT has the same layout as two POINTs, so one call converts both corners.
        DPtoLP(*(HDC__**)((nint)b + 8), (tagPOINT*)lpRect, 2);
    }

    internal static unsafe int CDC_GetMapMode(CDC* b)
    {
        return GetMapMode(*(HDC__**)((nint)b + 8));
    }

    internal static unsafe CRuntimeClass* EngineerUnits_GetRuntimeClass()
    {
        return hot();
    }

    internal static unsafe int EngineerUnits_IsEqual(CEngineerUnits* b, CEngineerUnits* other)
    {
        // Equal only when the scale at 4 matches exactly as a float, the offset at 8 matches, hjq
        // finds the strings at 12 equal, and the byte at 16 matches. Evaluation stops at the first
        // difference.
        if (*(float*)((nint)b + 4) == *(float*)((nint)other + 4) && *(int*)((nint)b + 8) == *(int*)((nint)other + 8) && hjq((ATL.CStringW*)((nint)b + 12), hiw((ATL.CSimpleStringW*)((nint)other + 12))) == 0 && *(byte*)((nint)b + 16) == *(byte*)((nint)other + 16))
        {
            return 1;
        }
        else
        {
            return 0;
        }
    }

    internal static unsafe int EngineerUnits_IsNotEqual(CEngineerUnits* b, CEngineerUnits* other)
    {
        if (EngineerUnits_IsEqual(b, other) == 0)
        {
            return 1;
        }
        else
        {
            return 0;
        }
    }

    internal static unsafe float EngineerUnits_ToValue(CEngineerUnits* b, uint value)
    {
        // Adds the offset at 8 to value, converts the sum as unsigned and multiplies it by the
        // scale. For example, offset 10, value 5 and scale 0.5 give 7.5.
        return (float)((double)(float)(double)(uint)(*(int*)((nint)b + 8) + (int)value) * (double)*(float*)((nint)b + 4));
    }

    internal static unsafe float EngineerUnits_ToValue(CEngineerUnits* b, int value)
    {
        // Same formula with a signed sum. For example, offset -10, value 5 and scale 2 give -10.
        return (float)((double)(float)(*(int*)((nint)b + 8) + value) * (double)*(float*)((nint)b + 4));
    }

    internal static unsafe float EngineerUnits_ToValue(CEngineerUnits* b, float value)
    {
        // The sum is taken in floating point, so fractions survive. For example, offset 10, value
        // 2.5 and scale 2 give 25.
        return (float)(((double)(float)(*(int*)((nint)b + 8)) + (double)value) * *(float*)((nint)b + 4));
    }

    /// <summary>
    /// Reverses ToValue: value / scale truncated toward zero, minus the offset. A zero scale
    /// returns 0. For example, scale 0.5, offset 10 and value 7.5 give 15 − 10 = 5. With round set,
    /// scale 2, offset 0 and value 7 give a count of 3 and a remainder of 1, so the result is 4.
    /// </summary>
    internal static unsafe uint EngineerUnits_FromValue(CEngineerUnits* b, float value, int round)
    {
        if (*(float*)((nint)b + 4) == 0f)
        {
            return 0u;
        }
        int count = (int)((double)value / (double)*(float*)((nint)b + 4));
        if (round != 0)
        {
            float units = *(float*)((nint)b + 4);
            // The rounding test compares the remainder in value units against 0.5, not against
            // half a step. The remainder also keeps the sign of value, so negative values never
            // round here. As value is positive, the count steps one away from zero in the sign of
            // the scale, also when it was truncated to 0.
            if ((float)((double)value % (double)units) > 0.5f)
            {
                if (units > 0f)
                {
                    count = count + 1;
                }
                else
                {
                    count = count - 1;
                }
            }
        }
        // The difference is converted to unsigned as is, so a count below the offset wraps to a
        // large value.
        return (uint)(count - *(int*)((nint)b + 8));
    }

    internal static unsafe float EngineerUnits_FromValueExact(CEngineerUnits* b, float value)
    {
        if (*(float*)((nint)b + 4) == 0f)
        {
            return 0f;
        }
        // No truncation or rounding. For example, scale 0.5, offset 10 and value 7.8 give 15.6 −
        // 10 = 5.6.
        return (float)((double)(float)((double)value / (double)*(float*)((nint)b + 4)) - (double)(float)(*(int*)((nint)b + 8)));
    }

    internal static float fmodf(float _X, float _Y)
    {
        // C# % on doubles keeps the sign of the dividend, as C fmod does. For example, -7 % 3
        // gives -1.
        return (float)((double)_X % (double)_Y);
    }

    internal static float fmod(float _X, float _Y)
    {
        return (float)((double)_X % (double)_Y);
    }

    internal static unsafe int EventCOM_Create(CEventCOM* b, EventDataType type)
    {
        int created = 1;
        // The object from fsq is stored at offset 4 even when it is null. The return reports 1 for
        // a created object and 0 otherwise.
        IEvent* eventObject = fsq(type);
        *(IEvent**)((nint)b + 4) = eventObject;
        if (eventObject == null)
        {
            created = 0;
        }
        return created;
    }

    internal static unsafe float FloatArray_GetAt(CFloatArray* b, int i)
    {
        return fyc(b, i);
    }

    internal static unsafe void EventInfo_SetTime(CEventInfo* b, ushort time)
    {
        *(ushort*)((nint)b + 96) = time;
    }

    /// <summary>
    /// The count arrives by pointer, and its bits are copied into an int field. The other EventInfo
    /// setters follow the same pattern.
    /// </summary>
    internal static unsafe void EventInfo_SetNumChannels(CEventInfo* b, uint* num)
    {
        *(int*)((nint)b + 220) = *(int*)num;
    }

    internal static unsafe void EventInfo_SetNumSamples(CEventInfo* b, uint* num)
    {
        *(int*)((nint)b + 224) = *(int*)num;
    }

    internal static unsafe void EventInfo_SetTriggerPoint(CEventInfo* b, int* num)
    {
        *(int*)((nint)b + 228) = *num;
    }

    internal static unsafe void EventInfo_SetSampleRate(CEventInfo* b, uint* num)
    {
        *(int*)((nint)b + 232) = *(int*)num;
    }

    internal static unsafe CObArray* EventInfo_GetChannels(CEventInfo* b)
    {
        // Returns the address of the array embedded at 240, so callers fill the event's channel
        // list in place. The offsets getter below works the same way.
        return (CObArray*)((nint)b + 240);
    }

    internal static unsafe void EventInfo_SetValid(CEventInfo* b, int* @set)
    {
        *(int*)((nint)b + 268) = *@set;
    }

    internal static unsafe CDWordArray* EventInfo_GetOffsets(CEventInfo* b)
    {
        return (CDWordArray*)((nint)b + 272);
    }

    internal static unsafe void EventInfo_SetSize(CEventInfo* b, uint* size)
    {
        *(int*)((nint)b + 292) = *(int*)size;
    }

    internal static unsafe void ChannelData_SetName(CChannelData* b, ATL.CStringW* name)
    {
        hiv((ATL.CStringW*)((nint)b + 8), name);
    }

    internal static unsafe void ChannelData_SetUnits(CChannelData* b, ATL.CStringW* name)
    {
        hiv((ATL.CStringW*)((nint)b + 12), name);
    }

    internal static unsafe void ChannelData_GetRange(CChannelData* b, float* min, float* max)
    {
        *min = *(float*)((nint)b + 44);
        *max = *(float*)((nint)b + 48);
    }

    internal static unsafe CObject* EventDoc_CreateObject()
    {
        // 0x124 bytes are allocated and constructed by fup. The memory is freed if the constructor
        // throws, and null is returned if the allocation fails.
        CEventDoc* document = (CEventDoc*)@new(0x124u);
        CEventDoc* result = null;
        bool constructed = false;
        try
        {
            if (document != null)
            {
                result = fup(document);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                ___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)document);
            }
        }
        return (CObject*)result;
    }

    internal static unsafe CRuntimeClass* EventDoc_GetRuntimeClass()
    {
        return hnf();
    }

    internal static unsafe void* EventCOM_Destroy(CEventCOM* b, uint c)
    {
        // fst always runs. Bit 0 of c decides whether the memory is also released. b is returned
        // either way and must not be used after it was released.
        fst(b);
        if ((c & 1u) != 0u)
        {
            delete((void*)b);
        }
        return (void*)b;
    }

    internal static unsafe int EventDoc_IsReadOnly(CEventDoc* b)
    {
        return 0;
    }

    internal static unsafe void EventDoc_SetTitle(CEventDoc* b, char* lpszTitle)
    {
        hmz((CDocument*)b, lpszTitle);
    }

    internal static unsafe void EventDoc_OnEventChanged(CEventDoc* b, CEventCOM* oldEvent, CEventInfo* pInfo)
    {
    }

    internal static unsafe int EventDoc_OnNewDocument(CEventDoc* b)
    {
        // The field at 72 is cleared only when hmy reports success.
        int created = hmy((CDocument*)b);
        if (created != 0)
        {
            *(int*)((nint)b + 72) = 0;
        }
        return created;
    }

    internal static unsafe void EventDoc_OnCloseDocument(CEventDoc* b)
    {
        hmx((CDocument*)b);
    }

    internal static unsafe void EventDoc_DeleteContents(CEventDoc* b)
    {
        hqn((CDocument*)b);
    }

    internal static unsafe int EventDoc_OnOpenDocument(CEventDoc* b, char* lpszPathName)
    {
        return hmv((CDocument*)b, lpszPathName);
    }

    internal static unsafe int EventDoc_GetPrintMargins(CEventDoc* b, int* widthMargin, int* heightMargin)
    {
        return 0;
    }

    internal static unsafe void EventDoc_InitializeView(CEventDoc* b)
    {
        *(int*)((nint)b + 240) = (int)fth(*(CEventCOM**)((nint)b + 216));
        *(float*)((nint)b + 244) = 5f;
    }

    internal static unsafe void EventDoc_GetData(CEventDoc* b, long time, CFloatArray* data)
    {
        ftp(*(CEventCOM**)((nint)b + 216), time, data);
    }

    internal static unsafe uint EventDoc_GetCursorPosition(CEventDoc* b)
    {
        return 0u;
    }

    internal static unsafe void EventDoc_UpdateCursors(CEventDoc* b)
    {
    }

    internal static unsafe int EventDoc_CanCloseFrame(CEventDoc* b)
    {
        // A non-zero flag at 276 answers 1 without calling hmy.
        if (*(int*)((nint)b + 276) != 0)
        {
            return 1;
        }
        return hmy((CDocument*)b);
    }

    internal static unsafe void EventDoc_RefreshViews(CEventDoc* b)
    {
    }

    internal static unsafe CTimeMSec* EventDoc_GetStartTime(CEventDoc* b)
    {
        // This and the sample-count and end-time getters call into the event at offset 216, so an
        // event must already be stored there.
        return fsy(*(CEventCOM**)((nint)b + 216));
    }

    internal static unsafe uint EventDoc_GetNumSamples(CEventDoc* b)
    {
        return fta(*(CEventCOM**)((nint)b + 216));
    }

    internal static unsafe CTimeMSec* EventDoc_GetEndTime(CEventDoc* b)
    {
        return fsz(*(CEventCOM**)((nint)b + 216));
    }
}
