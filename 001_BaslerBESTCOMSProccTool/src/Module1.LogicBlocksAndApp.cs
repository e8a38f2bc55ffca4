/*
 * Helpers that read and write native objects only by byte offset from a raw pointer: they copy the
 * fields of an ER or SE block into an event-info record, derive index counters from positions in a
 * block, scale points, and return fixed layout metrics and field pointers for logic and OR blocks.
 * Managed objects, an IObserver and the app's ApplicationInfo, are kept alive from native memory
 * by storing a GCHandle as an int in the first slot of a small root struct. Constructors allocate
 * that handle, copy constructors duplicate it, an assign method re-targets it, and free methods
 * release it. Small ATL and COM helpers move or duplicate BSTRs, VARIANTs, handles and registry
 * keys, and the moves zero their source. Most app settings pass through the ApplicationInfo handle
 * at offset 380 of the app, so that root must hold a target before any of them is called, and none
 * of the methods keeps state of its own.
 */
using System;
using System.Runtime.InteropServices;

internal partial class Module1 {
    /// <summary>
    /// Fills an event-info record from a block one field at a time. All offsets are byte offsets,
    /// because both pointers are cast to nint before the addition, so the int* type of eventInfo
    /// does not scale them. String, string-array, byte-array and DWORD-array fields go through hiv,
    /// hqj, hql and hoy, and the time stamp goes through gio. Plain ints and the ushort at 40 are
    /// assigned directly.
    /// </summary>
    internal static unsafe void ERBlockCopyToEventInfo(CERBlock* b, int* eventInfo) {
        hiv((ATL.CStringW*)((nint)eventInfo + 64), (ATL.CStringW*)((nint)b + 32));
        *(int*)((nint)eventInfo + 68) = *(int*)((nint)b + 36);
        *(ushort*)((nint)eventInfo + 72) = *(ushort*)((nint)b + 40);
        hiv((ATL.CStringW*)((nint)eventInfo + 76), (ATL.CStringW*)((nint)b + 44));
        // The field at 104 of the block lands at 60 of the record, ahead of the fields at 64 and
        // 76, so destination order does not follow source order. LogicBlockGetName reads this same
        // offset 104 from a logic block.
        hiv((ATL.CStringW*)((nint)eventInfo + 60), (ATL.CStringW*)((nint)b + 104));
        hqj((CStringArray*)((nint)eventInfo + 100), (CStringArray*)((nint)b + 108));
        hqj((CStringArray*)((nint)eventInfo + 180), (CStringArray*)((nint)b + 128));
        hqj((CStringArray*)((nint)eventInfo + 200), (CStringArray*)((nint)b + 148));
        hql((CByteArray*)((nint)eventInfo + 140), (CByteArray*)((nint)b + 168));
        hoy((CDWordArray*)((nint)eventInfo + 120), (CDWordArray*)((nint)b + 188));
        *(int*)((nint)eventInfo + 228) = *(int*)((nint)b + 264);
        *(int*)((nint)eventInfo + 300) = *(int*)((nint)b + 244);
        *(int*)((nint)eventInfo + 304) = *(int*)((nint)b + 248);
        *(int*)((nint)eventInfo + 308) = *(int*)((nint)b + 252);
        *(int*)((nint)eventInfo + 312) = *(int*)((nint)b + 256);
        *(int*)((nint)eventInfo + 316) = *(int*)((nint)b + 260);
        // The five ints copied just above to 300 through 316 are what gxd, gxe, gxf, gxg and gxh
        // read back. The int from 264, the offset LogicBlockGetTriggerPoint reads, lands at 228.
        hql((CByteArray*)((nint)eventInfo + 320), (CByteArray*)((nint)b + 288));
        *(int*)((nint)eventInfo + 340) = *(int*)((nint)b + 308);
        // Only one time stamp is copied here; the field at 364 and 380 of the record is left as it
        // was, unlike SEBlockCopyToEventInfo which also fills them.
        gio((CTimeMSec*)((nint)eventInfo + 344), (CTimeMSec*)((nint)b + 208));
        *(int*)((nint)eventInfo + 360) = *(int*)((nint)b + 220);
    }

    /// <summary>
    /// Recomputes two counters in the block from unsigned positions. The span count at 348 is (end
    /// − start) / step. The index at 340 is the distance of current from origin in steps, wrapping
    /// around the span when current lies before origin. Nothing changes unless the int at 336
    /// exceeds 44.
    /// </summary>
    internal static unsafe void gsl(CERBlock* b) {
        if (*(int*)((nint)b + 336) > 44) {
            gsm(b);
            // All values are read as uint, so the subtractions wrap modulo 2^32 rather than going
            // negative. The step at 352 must be nonzero, since uint division by zero throws
            // DivideByZeroException. Example: start 0, end 1000 and step 10 give 100 at 348.
            uint end = (uint)(*(int*)((nint)b + 264));
            uint start = (uint)(*(int*)((nint)b + 260));
            uint step = (uint)(*(int*)((nint)b + 352));
            *(int*)((nint)b + 348) = (int)((end - start) / step);
            uint current = (uint)(*(int*)((nint)b + 332));
            uint origin = (uint)(*(int*)((nint)b + 268));
            // When current is at or past origin, the index is the plain difference in steps:
            // origin 200, current 350 and step 10 give 15.
            if (current >= origin) {
                *(int*)((nint)b + 340) = (int)((current - origin) / step);
                // Past this return, current lies before origin, so the span end − start is added.
                // With start 0, end 1000, step 10, origin 900 and current 100, the uint sum 100 −
                // 900 − 0 + 1000 = 200 gives 20, because the intermediate underflow cancels out.
                return;
            }
            *(int*)((nint)b + 340) = (int)((current - origin - start + end) / step);
        }
    }

    /// <summary>
    /// Writes the scaled point into c as two ints, x at 0 and y at 4, and returns c so the call can
    /// be used inline. Rounding adds 0.5 and truncates toward zero. So x 7 at zoom 1.5 gives 10.5 +
    /// 0.5 = 11, but x −3 at zoom 1.0 gives −2.5, which truncates to −2.
    /// </summary>
    internal static unsafe CPoint* LogicBlockScalePoint(CLogicBlock* b, CPoint* c, int x, int y, float zoomFactor) {
        *(int*)c = (int)((double)(float)x * zoomFactor + 0.5);
        *(int*)((nint)c + 4) = (int)((double)(float)y * zoomFactor + 0.5);
        return c;
    }

    /// <summary>
    /// Like LogicBlockScalePoint but negative coordinates are clamped to 0 before scaling, so the result is never
    /// negative for a non-negative zoom.
    /// </summary>
    internal static unsafe CPoint* LogicBlockScalePointClamped(CLogicBlock* b, CPoint* c, int x, int y, float zoomFactor) {
        // Example: x −5 and y 4 at zoom 2.0 keep x at 0, and y gives 8.5 truncated to 8, so c
        // becomes (0, 8).
        int clampedX = 0;
        int clampedY = 0;
        if (x > 0) {
            clampedX = x;
        }
        if (y > 0) {
            clampedY = y;
        }
        *(int*)c = 0;
        *(int*)((nint)c + 4) = 0;
        *(int*)c = (int)((double)(float)clampedX * zoomFactor + 0.5);
        *(int*)((nint)c + 4) = (int)((double)(float)clampedY * zoomFactor + 0.5);
        return c;
    }

    /// <summary>
    /// The layout metrics of a logic block are constants that ignore b: width 153, the lengths from
    /// gtx and gty 54, font height −16 and the size from gua 60. The OR block versions further down
    /// differ only in width, which is 171.
    /// </summary>
    internal static unsafe void LogicBlockGetBlockWidth(CLogicBlock* b, int* blockWidth) {
        *(int*)blockWidth = 153;
    }

    internal static unsafe void gtx(CLogicBlock* b, int* length) {
        *(int*)length = 54;
    }

    internal static unsafe void gty(CLogicBlock* b, int* length) {
        *(int*)length = 54;
    }

    internal static unsafe void LogicBlockGetFontHeight(CLogicBlock* b, int* fontHeight) {
        *(int*)fontHeight = -16;
    }

    internal static unsafe void gua(CLogicBlock* b, int* size) {
        *(int*)size = 60;
    }

    /// <summary>
    /// gui always returns 1 and guj always returns 0, whatever info holds. gxb and gxc return the
    /// same pair for an OR block.
    /// </summary>
    internal static unsafe int gui(CLogicBlock* b, int* info) {
        return 1;
    }

    internal static unsafe int guj(CLogicBlock* b, int* info) {
        return 0;
    }

    /// <summary>
    /// Reports no new data by zeroing newData and returning 0. None of the other out parameters are
    /// written, so their contents after the call are whatever the caller put there.
    /// </summary>
    internal static unsafe int guk(CLogicBlock* b, CDeviceData* data, int dataSize, CEventInfo* eventInfo, uint* dataStart, uint* dataEnd, uint* totalSize, CTimeMSec* time, uint* param, int* newData) {
        *(int*)newData = 0;
        return 0;
    }

    /// <summary>
    /// Returns the address 4 bytes into the block as the IEvent pointer. SEBlockGetIEvent computes
    /// its result the same way for an SE block.
    /// </summary>
    internal static unsafe IEvent* LogicBlockGetIEvent(CLogicBlock* b) {
        nint result;
        if ((nint)b - 4L != 0) {
            result = (nint)b + 4;
        } else {
            result = 0;
        }
        return (IEvent*)result;
    }

    internal static unsafe void gum(CLogicBlock* b, CArchive* ar, int fileVersionNum) {
    }

    /// <summary>
    /// Returns a pointer into the block at 268 rather than a copy, so changes made through it alter
    /// the block itself.
    /// </summary>
    internal static unsafe CObArray* gun(CLogicBlock* b) {
        return (CObArray*)((nint)b + 268);
    }

    internal static unsafe int guo(CLogicBlock* b, ATL.CStringW* fileName) {
        return 0;
    }

    internal static unsafe void gup(CLogicBlock* b, int* eventInfo) {
    }

    internal static unsafe void guq(CLogicBlock* b, int* infoPtr) {
    }

    /// <summary>
    /// Like the accessors that follow, this returns a pointer into the block rather than a copy.
    /// Offsets 104, 108, 128, 148, 168, 188 and 208 are the same ones the event-info copy routines
    /// read as their source.
    /// </summary>
    internal static unsafe ATL.CStringW* LogicBlockGetName(CLogicBlock* b) {
        return (ATL.CStringW*)((nint)b + 104);
    }

    internal static unsafe CTimeMSec* LogicBlockGetStartTime(CLogicBlock* b) {
        return (CTimeMSec*)((nint)b + 208);
    }

    internal static unsafe CTimeMSec* gut(CLogicBlock* b) {
        return (CTimeMSec*)((nint)b + 224);
    }

    internal static unsafe ushort guu(CLogicBlock* b) {
        return *(ushort*)((nint)b + 240);
    }

    internal static unsafe CStringArray* guv(CLogicBlock* b) {
        return (CStringArray*)((nint)b + 108);
    }

    internal static unsafe CByteArray* guw(CLogicBlock* b) {
        return (CByteArray*)((nint)b + 168);
    }

    internal static unsafe CStringArray* gux(CLogicBlock* b) {
        return (CStringArray*)((nint)b + 128);
    }

    internal static unsafe CStringArray* guy(CLogicBlock* b) {
        return (CStringArray*)((nint)b + 148);
    }

    internal static unsafe CDWordArray* guz(CLogicBlock* b) {
        return (CDWordArray*)((nint)b + 188);
    }

    /// <summary>
    /// gva, gvb and gvd always return 0, whatever the block holds.
    /// </summary>
    internal static unsafe uint gva(CLogicBlock* b) {
        return 0;
    }

    internal static unsafe uint gvb(CLogicBlock* b) {
        return 0;
    }

    /// <summary>
    /// Reads the int at 264, the same offset gsl reads as the end of its span for an ER block.
    /// </summary>
    internal static unsafe int LogicBlockGetTriggerPoint(CLogicBlock* b) {
        return *(int*)((nint)b + 264);
    }

    internal static unsafe uint gvd(CLogicBlock* b) {
        return 0;
    }

    /// <summary>
    /// The number at 36 is the value the copy routines store at 68 of an event-info record.
    /// </summary>
    internal static unsafe uint LogicBlockGetNumber(CLogicBlock* b) {
        return (uint)(*(int*)((nint)b + 36));
    }

    internal static unsafe ControllerInfo* gvf(CLogicBlock* b) {
        return (ControllerInfo*)((nint)b + 32);
    }

    /// <summary>
    /// gvg and gvh read and write the same int at offset 4. gvh dereferences size, so size must
    /// point at a valid value.
    /// </summary>
    internal static unsafe uint gvg(CLogicBlock* b) {
        return (uint)(*(int*)((nint)b + 4));
    }

    internal static unsafe void gvh(CLogicBlock* b, uint* size) {
        *(int*)((nint)b + 4) = *(int*)size;
    }

    internal static unsafe void gvi(CLogicBlock* b, long time, CFloatArray* data) {
    }

    /// <summary>
    /// Always returns null, so callers must check the result before using the array.
    /// </summary>
    internal static unsafe CDWordArray* gvj(CLogicBlock* b) {
        return null;
    }

    internal static unsafe int gvk(CLogicBlock* b) {
        return 0;
    }

    internal static unsafe void gvl(CLogicBlock* b, int* set) {
    }

    /// <summary>
    /// gvm and gvn are the getter and setter of the int at 12. gvn dereferences set.
    /// </summary>
    internal static unsafe int gvm(CLogicBlock* b) {
        return *(int*)((nint)b + 12);
    }

    internal static unsafe void gvn(CLogicBlock* b, int* set) {
        *(int*)((nint)b + 12) = *(int*)set;
    }

    internal static unsafe int gvo(CLogicBlock* b, CFile* file) {
        return 0;
    }

    internal static unsafe void OrBlockGetBlockWidth(COrBlock* b, int* blockWidth) {
        *(int*)blockWidth = 171;
    }

    internal static unsafe void gwr(COrBlock* b, int* length) {
        *(int*)length = 54;
    }

    internal static unsafe void gws(COrBlock* b, int* length) {
        *(int*)length = 54;
    }

    internal static unsafe void OrBlockGetFontHeight(COrBlock* b, int* fontHeight) {
        *(int*)fontHeight = -16;
    }

    internal static unsafe void gwu(COrBlock* b, int* size) {
        *(int*)size = 60;
    }

    internal static unsafe int gxb(COrBlock* b, int* info) {
        return 1;
    }

    internal static unsafe int gxc(COrBlock* b, int* info) {
        return 0;
    }

    /// <summary>
    /// gxd through gxh read back the five ints that the copy routines place at 300 to 316, taken
    /// from the block's fields at 244 to 260 in the same order.
    /// </summary>
    internal static unsafe uint gxd(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 300));
    }

    internal static unsafe uint gxe(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 304));
    }

    internal static unsafe uint gxf(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 308));
    }

    internal static unsafe uint gxg(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 312));
    }

    internal static unsafe uint gxh(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 316));
    }

    internal static unsafe CByteArray* gxi(CEventInfo* b) {
        return (CByteArray*)((nint)b + 320);
    }

    /// <summary>
    /// The status at 340 comes from the block's 308. The milliseconds at 360 come from 220 in the
    /// ER copy or 324 in the SE copy.
    /// </summary>
    internal static unsafe int EventInfoGetStatus(CEventInfo* b) {
        return *(int*)((nint)b + 340);
    }

    internal static unsafe uint EventInfoGetMilliseconds(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 360));
    }

    /// <summary>
    /// Writes the second time stamp at 364 through gio. gxm and gxn below set and read the int at
    /// 380, the same pair of slots that only SEBlockCopyToEventInfo fills from a block.
    /// </summary>
    internal static unsafe void EventInfoSetEndTime(CEventInfo* b, CTimeMSec* time) {
        gio((CTimeMSec*)((nint)b + 364), time);
    }

    internal static unsafe void gxm(CEventInfo* b, uint* time) {
        *(int*)((nint)b + 380) = *(int*)time;
    }

    internal static unsafe uint gxn(CEventInfo* b) {
        return (uint)(*(int*)((nint)b + 380));
    }

    internal static unsafe CRuntimeClass* gxp() {
        return hot();
    }

    internal static unsafe IEvent* SEBlockGetIEvent(CSEBlock* b) {
        nint result;
        if ((nint)b - 4L != 0) {
            result = (nint)b + 4;
        } else {
            result = 0;
        }
        return (IEvent*)result;
    }

    /// <summary>
    /// The counter at 272 is reset before gxy and SEBlockClearArrays run, and the arrays are emptied last.
    /// </summary>
    internal static unsafe void gxz(CSEBlock* b) {
        *(int*)((nint)b + 272) = 0;
        gxy(b);
        SEBlockClearArrays(b);
    }

    /// <summary>
    /// Passes 0 and −1 to how, hiz or hnn for six arrays: three string arrays, two byte arrays and
    /// one DWORD array.
    /// </summary>
    internal static unsafe void SEBlockClearArrays(CSEBlock* b) {
        how((CStringArray*)((nint)b + 116), 0, -1);
        how((CStringArray*)((nint)b + 136), 0, -1);
        how((CStringArray*)((nint)b + 156), 0, -1);
        hiz((CByteArray*)((nint)b + 176), 0, -1);
        hiz((CByteArray*)((nint)b + 296), 0, -1);
        hnn((CDWordArray*)((nint)b + 196), 0, -1);
    }

    /// <summary>
    /// Same copy as ERBlockCopyToEventInfo but with the time stamp read from 312 instead of 208, a value from 324
    /// instead of 220, and a second time stamp and value written to 364 and 380.
    /// </summary>
    internal static unsafe void SEBlockCopyToEventInfo(CSEBlock* b, int* eventInfo) {
        hiv((ATL.CStringW*)((nint)eventInfo + 64), (ATL.CStringW*)((nint)b + 32));
        *(int*)((nint)eventInfo + 68) = *(int*)((nint)b + 36);
        *(ushort*)((nint)eventInfo + 72) = *(ushort*)((nint)b + 40);
        hiv((ATL.CStringW*)((nint)eventInfo + 76), (ATL.CStringW*)((nint)b + 44));
        hiv((ATL.CStringW*)((nint)eventInfo + 60), (ATL.CStringW*)((nint)b + 104));
        hqj((CStringArray*)((nint)eventInfo + 100), (CStringArray*)((nint)b + 108));
        hqj((CStringArray*)((nint)eventInfo + 180), (CStringArray*)((nint)b + 128));
        hqj((CStringArray*)((nint)eventInfo + 200), (CStringArray*)((nint)b + 148));
        hql((CByteArray*)((nint)eventInfo + 140), (CByteArray*)((nint)b + 168));
        hoy((CDWordArray*)((nint)eventInfo + 120), (CDWordArray*)((nint)b + 188));
        *(int*)((nint)eventInfo + 228) = *(int*)((nint)b + 264);
        *(int*)((nint)eventInfo + 300) = *(int*)((nint)b + 244);
        *(int*)((nint)eventInfo + 304) = *(int*)((nint)b + 248);
        *(int*)((nint)eventInfo + 308) = *(int*)((nint)b + 252);
        *(int*)((nint)eventInfo + 312) = *(int*)((nint)b + 256);
        *(int*)((nint)eventInfo + 316) = *(int*)((nint)b + 260);
        hql((CByteArray*)((nint)eventInfo + 320), (CByteArray*)((nint)b + 288));
        *(int*)((nint)eventInfo + 340) = *(int*)((nint)b + 308);
        gio((CTimeMSec*)((nint)eventInfo + 344), (CTimeMSec*)((nint)b + 312));
        *(int*)((nint)eventInfo + 360) = *(int*)((nint)b + 324);
        gio((CTimeMSec*)((nint)eventInfo + 364), (CTimeMSec*)((nint)b + 328));
        *(int*)((nint)eventInfo + 380) = *(int*)((nint)b + 340);
    }

    /// <summary>
    /// A result of 0 from hjq counts as equal, so any nonzero result, of either sign, yields true.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CStringNotEqual(ATL.CStringW* str1, char* psz2) {
        int result;
        if (hjq(str1, psz2) == 0) {
            result = 0;
        } else {
            result = 1;
        }
        return result != 0;
    }

    /// <summary>
    /// Resolves the managed observer from the handle stored 4 bytes into the wrapper, and turns its
    /// bool result into 1 or 0 for native callers.
    /// </summary>
    internal static unsafe int ObserverWrapperUpdate(CObserverWrapper* b, CSubject* c) {
        return ObserverRootGetTarget((dy*)((nint)b + 4)).Update(c) ? 1 : 0;
    }

    /// <summary>
    /// The handle allocated here must be released with FreeObserverRoot, or the observer stays reachable and is
    /// never collected.
    /// </summary>
    internal static unsafe dy* ConstructObserverRoot(dy* b, Basler.BESTCOMSPro.ccTool.App.IObserver t) {
        // The handle value is stored as a 32-bit int in the first slot of b. ObserverRootGetTarget
        // and FreeObserverRoot turn that int back into a GCHandle.
        IntPtr p = (IntPtr)GCHandle.Alloc(t);
        *(int*)b = (int)((IntPtr)p).ToPointer();
        return b;
    }

    /// <summary>
    /// Copy construction allocates a second handle to the same target. The copy and the source are
    /// therefore freed independently, and each needs its own FreeObserverRoot.
    /// </summary>
    internal static unsafe dy* ConstructObserverRoot(dy* b, dy* r) {
        GCHandle target = (GCHandle)new IntPtr(*(int*)r);
        IntPtr p = (IntPtr)GCHandle.Alloc(target.Target);
        *(int*)b = (int)((IntPtr)p).ToPointer();
        return b;
    }

    /// <summary>
    /// Zeroing the slot after Free leaves b holding no handle. The value being freed must come from
    /// one of the ConstructObserverRoot overloads.
    /// </summary>
    internal static unsafe void FreeObserverRoot(dy* b) {
        GCHandle handle = (GCHandle)new IntPtr(*(int*)b);
        handle.Free();
        *(int*)b = 0;
    }

    /// <summary>
    /// A null target casts to null, and a target that is not an IObserver makes the cast throw
    /// InvalidCastException.
    /// </summary>
    internal static unsafe Basler.BESTCOMSPro.ccTool.App.IObserver ObserverRootGetTarget(dy* b) {
        GCHandle handle = (GCHandle)new IntPtr(*(int*)b);
        return (Basler.BESTCOMSPro.ccTool.App.IObserver)handle.Target;
    }

    /// <summary>
    /// Adds the observer, through hrd, to the pointer list kept 4 bytes into the subject.
    /// SubjectDetach works on the same list.
    /// </summary>
    internal static unsafe void SubjectAttach(CSubject* b, CObserver* c) {
        hrd((CPtrList*)((nint)b + 4), c);
    }

    internal static unsafe void SubjectDetach(CSubject* b, CObserver* c) {
        CSubject* ptr = (CSubject*)((nint)b + 4);
        // When hrc returns null, hrb is not called and the list is unchanged, so detaching an
        // observer that was never attached does nothing.
        __POSITION* position = hrc((CPtrList*)ptr, c, null);
        if (position != null) {
            hrb((CPtrList*)ptr, position);
        }
    }

    /// <summary>
    /// Returns a pointer to the data slot 8 bytes into the current node, and moves rPosition to the
    /// next node read from the node's first field. A null position raises through
    /// AfxThrowInvalidArgException. Iteration starts from CPtrListGetHeadPosition and ends when the
    /// position comes back null.
    /// </summary>
    internal static unsafe void** CPtrListGetNext(CPtrList* b, __POSITION** rPosition) {
        CPtrList.CNode* pNode = (CPtrList.CNode*)(*(int*)rPosition);
        if (pNode == null) {
            AfxThrowInvalidArgException();
        }
        *(int*)rPosition = *(int*)pNode;
        return (void**)((nint)pNode + 8);
    }

    internal static unsafe __POSITION* CPtrListGetHeadPosition(CPtrList* b) {
        return (__POSITION*)(*(int*)((nint)b + 4));
    }

    /// <summary>
    /// Always reports 0 after deleting the section, so the return value carries no failure.
    /// </summary>
    internal static unsafe int CComCriticalSectionTerm(ATL.CComCriticalSection* b) {
        DeleteCriticalSection((_RTL_CRITICAL_SECTION*)b);
        return 0;
    }

    /// <summary>
    /// A null source gives a null copy; any other source is duplicated at its byte length, and a
    /// failed allocation raises E_OUTOFMEMORY through AtlThrow.
    /// </summary>
    internal static unsafe ATL.CComBSTR* CComBSTRCopyConstruct(ATL.CComBSTR* b, ATL.CComBSTR* src) {
        char* result;
        uint num = (uint)(*(int*)src);
        if (num == 0) {
            result = null;
        } else if (num != 0) {
            // The length is taken in bytes from SysStringByteLen, so the copy keeps the exact byte
            // length of the source rather than stopping at a null character.
            result = SysAllocStringByteLen(*(int*)src, SysStringByteLen(num));
        } else {
            result = SysAllocStringByteLen(0, 0U);
        }
        *(int*)b = (int)result;
        if (*(int*)src != 0 && result == null) {
            AtlThrow(-2147024882);
        }
        return b;
    }

    /// <summary>
    /// Allocates the same way as CComBSTRCopyConstruct. The new BSTR goes to the caller, who owns
    /// it and must free it, and a failed allocation comes back as null instead of raising.
    /// </summary>
    internal static unsafe char* CComBSTRCopy(ATL.CComBSTR* b) {
        uint num = (uint)(*(int*)b);
        char* result;
        if (num == 0) {
            result = null;
        } else if (num != 0) {
            result = SysAllocStringByteLen(*(int*)b, SysStringByteLen(num));
        } else {
            result = SysAllocStringByteLen(0, 0U);
        }
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool CComBSTRIsNull(ATL.CComBSTR* b) {
        return *(int*)b == 0;
    }

    /// <summary>
    /// The destination type is set to 0 (VT_EMPTY) first, because VariantCopy clears the
    /// destination before copying and would otherwise act on whatever bytes b held.
    /// </summary>
    internal static unsafe ATL.CComVariant* CComVariantCopyConstruct(ATL.CComVariant* b, ATL.CComVariant* varSrc) {
        *(short*)b = 0;
        int num = VariantCopy((tagVARIANT*)b, (tagVARIANT*)varSrc);
        // On failure the variant is left as VT_ERROR (10), carrying the HRESULT at offset 8, and
        // AtlThrow then raises the same code.
        if (num < 0) {
            *(short*)b = 10;
            *(int*)((nint)b + 8) = num;
            AtlThrow(num);
        }
        return b;
    }

    /// <summary>
    /// Unlike CComVariantCopyConstruct and CComVariantInternalCopy, a failed copy is only returned as an HRESULT and never raised.
    /// </summary>
    internal static unsafe int CComVariantCopy(ATL.CComVariant* b, tagVARIANT* pSrc) {
        return VariantCopy((tagVARIANT*)b, pSrc);
    }

    /// <summary>
    /// Unlike CComVariantCopyConstruct, this does not reset the type first, so b must already hold
    /// a valid variant that VariantCopy can clear.
    /// </summary>
    internal static unsafe void CComVariantInternalCopy(ATL.CComVariant* b, tagVARIANT* pSrc) {
        int num = VariantCopy((tagVARIANT*)b, pSrc);
        if (num < 0) {
            *(short*)b = 10;
            *(int*)((nint)b + 8) = num;
            AtlThrow(num);
        }
    }

    /// <summary>
    /// Copies the single 64-bit value of the span into b and returns b.
    /// </summary>
    internal static unsafe ATL.CFileTimeSpan* hba(ATL.CFileTimeSpan* b, ATL.CFileTimeSpan* span) {
        *(long*)(b) = *(long*)span;
        return b;
    }

    internal static int _AfxInitManaged() {
        return 0;
    }

    internal static unsafe CArchive* CArchiveCopyConstruct(CArchive* b, CArchive* arSrc) {
        hjd((ATL.CStringW*)((nint)b + 20));
        return b;
    }

    internal static unsafe CDumpContext* CDumpContextCopyConstruct(CDumpContext* b, CDumpContext* dcSrc) {
        return b;
    }

    /// <summary>
    /// Moves ownership: the source handle is zeroed and the destination takes it, so only b
    /// releases it later.
    /// </summary>
    internal static unsafe ATL.CHandle* CHandleCopyConstruct(ATL.CHandle* b, ATL.CHandle* h) {
        void* result = (void*)(*(int*)h);
        *(int*)h = 0;
        *(int*)b = (int)result;
        return b;
    }

    /// <summary>
    /// Overwrites the stored handle without releasing the old one, so b should be empty or detached
    /// first.
    /// </summary>
    internal static unsafe void CHandleAttach(ATL.CHandle* b, void* h) {
        *(int*)b = (int)h;
    }

    /// <summary>
    /// Returns the handle and clears b, which passes ownership to the caller.
    /// </summary>
    internal static unsafe void* CHandleDetach(ATL.CHandle* b) {
        void* result = (void*)(*(int*)b);
        *(int*)b = 0;
        return result;
    }

    internal static unsafe ATL.CAtlReleaseManagedClassFactories* CAtlReleaseManagedClassFactoriesConstruct(ATL.CAtlReleaseManagedClassFactories* b) {
        return b;
    }

    internal static unsafe void hbj() {
        _atexit_m(&hbk);
    }

    /// <summary>
    /// Moves the key the way CHandleCopyConstruct moves a handle. The source's key and its two
    /// following fields are zeroed, and the destination keeps the key with those two fields zeroed.
    /// </summary>
    internal static unsafe ATL.CRegKey* CRegKeyCopyConstruct(ATL.CRegKey* b, ATL.CRegKey* key) {
        HKEY__* result = (HKEY__*)(*(int*)key);
        *(int*)key = 0;
        *(int*)((nint)key + 4) = 0;
        *(int*)((nint)key + 8) = 0;
        *(int*)b = (int)result;
        *(int*)((nint)b + 4) = 0;
        *(int*)((nint)b + 8) = 0;
        return b;
    }

    internal static unsafe HKEY__* CRegKeyDetach(ATL.CRegKey* b) {
        HKEY__* result = (HKEY__*)(*(int*)b);
        *(int*)b = 0;
        *(int*)((nint)b + 4) = 0;
        *(int*)((nint)b + 8) = 0;
        return result;
    }

    /// <summary>
    /// Stores hKey and zeroes the two following fields, without closing any key b already held.
    /// </summary>
    internal static unsafe void CRegKeyAttach(ATL.CRegKey* b, HKEY__* hKey) {
        *(int*)b = (int)hKey;
        *(int*)((nint)b + 4) = 0;
        *(int*)((nint)b + 8) = 0;
    }

    internal static unsafe std._Exception_ptr* ExceptionPtrCopyConstruct(std._Exception_ptr* b, std._Exception_ptr* _Rhs) {
        __ExceptionPtrCopy((void*)b, (void*)_Rhs);
        return b;
    }

    /// <summary>
    /// With a null parent, b is left unchanged. Otherwise b takes the parent's first field.
    /// </summary>
    internal static unsafe void IteratorBase12Adopt(std._Iterator_base12* b, std._Container_base12* _Parent) {
        if (_Parent != null) {
            *(int*)b = *(int*)_Parent;
        }
    }

    internal static unsafe std.pc* hbu(std.pc* b, std.pc* c) {
        return b;
    }

    /// <summary>
    /// Counts set bits by subtracting u shifted right by 1, 2, 3 and so on from u, since u − ⌊u/2⌋
    /// − ⌊u/4⌋ − … equals the number of one bits. Example: u 5 (binary 101) gives 5 − 2 − 1 − 0 =
    /// 2. For u 0 the loop runs once, subtracts 0 and returns 0.
    /// </summary>
    internal static int BitCount(uint u) {
        uint count = u;
        do {
            u >>= 1;
            count -= u;
        } while (u != 0);
        return (int)count;
    }

    internal static unsafe void hcf() {
        AfxClassInit(hrk());
    }

    /// <summary>
    /// Uses the same handle pattern as ConstructObserverRoot, for the ApplicationInfo object that
    /// the app reaches at offset 380.
    /// </summary>
    internal static unsafe GcRootApplicationInfo* ConstructApplicationInfoRoot(GcRootApplicationInfo* b, Basler.BESTCOMSPro.ccTool.Bridge.ApplicationInfo t) {
        IntPtr p = (IntPtr)GCHandle.Alloc(t);
        *(int*)b = (int)((IntPtr)p).ToPointer();
        return b;
    }

    /// <summary>
    /// Allocates a fresh handle to the source's target, so the two roots must each be freed.
    /// </summary>
    internal static unsafe GcRootApplicationInfo* ConstructApplicationInfoRoot(GcRootApplicationInfo* b, GcRootApplicationInfo* r) {
        GCHandle target = (GCHandle)new IntPtr(*(int*)r);
        IntPtr p = (IntPtr)GCHandle.Alloc(target.Target);
        *(int*)b = (int)((IntPtr)p).ToPointer();
        return b;
    }

    /// <summary>
    /// Frees the handle and zeroes the slot, which lets the ApplicationInfo be collected unless
    /// another handle still holds it.
    /// </summary>
    internal static unsafe void FreeApplicationInfoRoot(GcRootApplicationInfo* b) {
        GCHandle handle = (GCHandle)new IntPtr(*(int*)b);
        handle.Free();
        *(int*)b = 0;
    }

    /// <summary>
    /// Returns the cursor handle stored for the given type, and any type without a case gives null.
    /// The slots are not in enum order: IDC_CROSS sits at 396 between arrow and hourglass, and
    /// IDC_NEW_RIGHT sits at 412 before IDC_POINTTOMARK at 416.
    /// </summary>
    internal static unsafe HICON__* AppGetCursor(ccToolApp* b, CursorType type) {
        HICON__* result = null;
        switch (type) {
            case CursorType.HTCLIENT:
                result = (HICON__*)(*(int*)((nint)b + 388));
                break;
            case CursorType.IDC_ARROW:
                result = (HICON__*)(*(int*)((nint)b + 392));
                break;
            case CursorType.IDC_HOURGLASS:
                result = (HICON__*)(*(int*)((nint)b + 400));
                break;
            case CursorType.IDC_LINE_PLACEMENT:
                result = (HICON__*)(*(int*)((nint)b + 404));
                break;
            case CursorType.IDC_CROSS:
                result = (HICON__*)(*(int*)((nint)b + 396));
                break;
            case CursorType.IDC_PAN:
                result = (HICON__*)(*(int*)((nint)b + 408));
                break;
            case CursorType.IDC_POINTTOMARK:
                result = (HICON__*)(*(int*)((nint)b + 416));
                break;
            case CursorType.IDC_NEW_RIGHT:
                result = (HICON__*)(*(int*)((nint)b + 412));
                break;
            case CursorType.IDC_SETMARKER:
                result = (HICON__*)(*(int*)((nint)b + 420));
                break;
            case CursorType.IDC_VALVE:
                result = (HICON__*)(*(int*)((nint)b + 424));
                break;
            case CursorType.IDC_DELETE_SETPOINT:
                result = (HICON__*)(*(int*)((nint)b + 428));
                break;
            case CursorType.IDC_ERASER:
                result = (HICON__*)(*(int*)((nint)b + 432));
                break;
            case CursorType.IDC_SIZEHORZ_NEW:
                result = (HICON__*)(*(int*)((nint)b + 436));
                break;
            case CursorType.IDC_SIZE_NEW:
                result = (HICON__*)(*(int*)((nint)b + 440));
                break;
            case CursorType.IDC_NOTSUPPORTED:
                result = (HICON__*)(*(int*)((nint)b + 444));
                break;
        }
        return result;
    }

    /// <summary>
    /// Each App getter and setter from here on resolves the ApplicationInfo through the handle at
    /// 380 and forwards the call. If that handle came from the parameterless
    /// ConstructApplicationInfoRoot and was not yet filled by AssignApplicationInfoRoot, the target
    /// is null and the call throws NullReferenceException.
    /// </summary>
    internal static unsafe int AppGetTablesVerification(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetTablesVerification();
    }

    internal static unsafe float AppGetEventTintTime(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventTintTime();
    }

    internal static unsafe int AppGetEventNumPtsForTimeGap(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventNumPtsForTimeGap();
    }

    internal static unsafe void AppSetEventNumPtsForTimeGap(ccToolApp* b, int* numPts) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventNumPtsForTimeGap(*(int*)numPts);
    }

    /// <summary>
    /// The CStringW pointer is passed on unchanged, and AppSetDefaultRHXFolder below does the same.
    /// </summary>
    internal static unsafe void AppSetDefaultEventPath(ccToolApp* b, ATL.CStringW* file) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetDefaultEventPath(file);
    }

    internal static unsafe int AppGetEventDisplayDataPts(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventDisplayDataPts();
    }

    internal static unsafe void AppSetEventDisplayDataPts(ccToolApp* b, int display) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventDisplayDataPts(display);
    }

    internal static unsafe int AppGetEventDisplayLines(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventDisplayLines();
    }

    internal static unsafe void AppSetEventDisplayLines(ccToolApp* b, int display) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventDisplayLines(display);
    }

    internal static unsafe int AppGetEventHighlightSelected(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventHighlightSelected();
    }

    internal static unsafe void AppSetEventHighlightSelected(ccToolApp* b, int highlight) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventHighlightSelected(highlight);
    }

    internal static unsafe int AppGetEventSnapToPoint(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventSnapToPoint();
    }

    internal static unsafe void AppSetEventSnapToPoint(ccToolApp* b, int snap) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventSnapToPoint(snap);
    }

    internal static unsafe int AppGetEventDisplayChnlNames(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventDisplayChnlNames();
    }

    internal static unsafe void AppSetEventDisplayChnlNames(ccToolApp* b, int display) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventDisplayChnlNames(display);
    }

    internal static unsafe uint AppGetEventDefaultVHeight(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventDefaultVHeight();
    }

    /// <summary>
    /// The uint height is cast to int before forwarding, so values above int.MaxValue arrive
    /// negative. AppSetEventBackgroundColor uses the same cast, which turns 0xFF000000 into
    /// −16777216.
    /// </summary>
    internal static unsafe void AppSetEventDefaultVHeight(ccToolApp* b, uint height) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventDefaultVHeight((int)height);
    }

    internal static unsafe int AppGetEventDefaultVScaleType(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventDefaultVScaleType();
    }

    internal static unsafe void AppSetEventDefaultVScaleType(ccToolApp* b, int scaleType) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventDefaultVScaleType(scaleType);
    }

    internal static unsafe int AppGetEventSaveSettings(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventSaveSettings();
    }

    internal static unsafe void AppSetEventSaveSettings(ccToolApp* b, int save) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventSaveSettings(save);
    }

    internal static unsafe int AppGetEventChannelListColors(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventChannelListColors();
    }

    internal static unsafe void AppSetEventChannelListColors(ccToolApp* b, int chnlColors) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventChannelListColors(chnlColors);
    }

    internal static unsafe int AppGetEventHideGrid(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventHideGrid();
    }

    internal static unsafe void AppSetEventHideGrid(ccToolApp* b, int hide) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventHideGrid(hide);
    }

    internal static unsafe int AppGetEventShowDates(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventShowDates();
    }

    internal static unsafe void AppSetEventShowDates(ccToolApp* b, int dates) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventShowDates(dates);
    }

    internal static unsafe uint AppGetEventBackgroundColor(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetEventBackgroundColor();
    }

    internal static unsafe void AppSetEventBackgroundColor(ccToolApp* b, uint color) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetEventBackgroundColor((int)color);
    }

    /// <summary>
    /// Forwards to the heg overload, passing the field at 200 of the app.
    /// </summary>
    internal static unsafe void heg(ccToolApp* b) {
        heg(b, (CSecurity*)((nint)b + 200));
    }

    internal static unsafe int hej(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetPCRegID();
    }

    internal static unsafe void hek(ccToolApp* b, int value) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetPCRegID(value);
    }

    internal static unsafe int AppAlarmLogEnabled(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).AlarmLogEnabled();
    }

    internal static unsafe void AppSetDefaultRHXFolder(ccToolApp* b, ATL.CStringW* folder) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetDefaultRHXFolder(folder);
    }

    internal static unsafe int AppGetIncludeUserDscInDiffSearch(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetIncludeUserDscInDiffSearch();
    }

    internal static unsafe void AppSetIncludeUserDscInDiffSearch(ccToolApp* b, int include) {
        ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).SetIncludeUserDscInDiffSearch(include);
    }

    /// <summary>
    /// hes and het always return 9, whatever the app holds.
    /// </summary>
    internal static unsafe uint hes(ccToolApp* b) {
        return 9;
    }

    internal static unsafe uint het(ccToolApp* b) {
        return 9;
    }

    internal static unsafe ViewUserDscMode AppGetDrawviewUserDescriptionMode(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetDrawviewUserDescriptionMode();
    }

    internal static unsafe int AppGetDisplayUserDsc(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetDisplayUserDsc();
    }

    internal static unsafe int AppGetPropagateUserDsc(ccToolApp* b) {
        return ApplicationInfoRootGetTarget((GcRootApplicationInfo*)((nint)b + 380)).GetPropagateUserDsc();
    }

    /// <summary>
    /// The save format is kept in the app itself at 468 rather than in ApplicationInfo, so unlike
    /// the other settings it is not forwarded.
    /// </summary>
    internal static unsafe void AppSetSaveFormat(ccToolApp* b, SaveFormat format) {
        *(int*)((nint)b + 468) = (int)format;
    }

    internal static unsafe SaveFormat AppGetSaveFormat(ccToolApp* b) {
        return (SaveFormat)(*(int*)((nint)b + 468));
    }

    /// <summary>
    /// Allocates a handle with no target, which AssignApplicationInfoRoot later fills in place; ApplicationInfoRootGetTarget on it before that
    /// returns null.
    /// </summary>
    internal static unsafe GcRootApplicationInfo* ConstructApplicationInfoRoot(GcRootApplicationInfo* b) {
        IntPtr p = (IntPtr)GCHandle.Alloc(null);
        *(int*)b = (int)((IntPtr)p).ToPointer();
        return b;
    }

    /// <summary>
    /// Re-targets the existing handle in b instead of allocating one. b must therefore already hold
    /// a handle from a ConstructApplicationInfoRoot overload, and the assignment needs no extra
    /// free.
    /// </summary>
    internal static unsafe GcRootApplicationInfo* AssignApplicationInfoRoot(GcRootApplicationInfo* b, GcRootApplicationInfo* r) {
        Basler.BESTCOMSPro.ccTool.Bridge.ApplicationInfo value = hfh(r);
        GCHandle handle = (GCHandle)new IntPtr(*(int*)b);
        handle.Target = value;
        return b;
    }

    /// <summary>
    /// The cast yields null while the handle has no target, and the App forwarders would then call
    /// through that null.
    /// </summary>
    internal static unsafe Basler.BESTCOMSPro.ccTool.Bridge.ApplicationInfo ApplicationInfoRootGetTarget(GcRootApplicationInfo* b) {
        GCHandle handle = (GCHandle)new IntPtr(*(int*)b);
        return (Basler.BESTCOMSPro.ccTool.Bridge.ApplicationInfo)handle.Target;
    }
}
