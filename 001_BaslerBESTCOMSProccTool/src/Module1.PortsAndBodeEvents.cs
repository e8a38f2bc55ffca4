/*
 * Wraps native MFC, GDI and Win32 objects by reading and writing their fields at fixed byte
 * offsets through raw pointers, and forwards most other work to helpers in the same partial class.
 * Several families of objects are handled: archives and collections, GDI regions, brushes, fonts
 * and device contexts, program-block inputs and outputs with their connection contexts, event and
 * Bode cursors and channels, a Bode event document, and a boot dialog. Every CreateObject factory
 * follows one pattern: take raw memory from @new, run a constructor helper on it, give the memory
 * back through ___CxxCallUnwindDelDtor if that constructor throws, and return the result as
 * CObject*. No state is kept here; all state lives in the native objects the callers pass in, so
 * each offset must match that object's real layout.
 */
using System;

internal partial class Module1
{
    /// <summary>
    /// Returns 1 when the two bytes are equal and 0 when they differ. A null pointer on either side
    /// calls AfxThrowInvalidArgException before either byte is read.
    /// </summary>
    internal static unsafe int CompareElements(byte* pElement1, byte* pElement2)
    {
        if (pElement1 == null || pElement2 == null)
            Module1.AfxThrowInvalidArgException();
        return ((int) *pElement1 != (int) *pElement2 ? 0 : 1);
    }

    /// <summary>
    /// Moves nCount bytes starting at pElements in chunks. Bit 0 of the int at offset 24 of the
    /// archive picks the branch: when the bit is clear, each chunk goes to hjx; when it is set,
    /// each chunk goes to hka, whose returned count is checked against the chunk size.
    /// </summary>
    internal static unsafe void SerializeElements(CArchive* ar, byte* pElements, int nCount)
    {
        // A null buffer is accepted only when nCount is 0, because the loops then never
        // dereference it.
        if (pElements == null && nCount != 0)
            Module1.AfxThrowInvalidArgException();
        uint remaining = (uint) nCount;
        byte* current = pElements;
        if ((*(int*) ((IntPtr) ar + 24) & 1) == 0)
        {
            while (remaining > 0U)
            {
                // Each chunk is capped at int.MaxValue bytes. For example, nCount = 10 gives a
                // single pass of 10 bytes, after which remaining reaches 0 and the loop ends.
                uint nBytes = remaining < 2147483647U ? remaining : 2147483647U;
                Module1.hjx(ar, current, nBytes);
                remaining -= nBytes;
                current += nBytes;
            }
        }
        else
        {
            while (remaining > 0U)
            {
                uint nBytes = remaining < 2147483647U ? remaining : 2147483647U;
                // If hka returns fewer bytes than were asked for, AfxThrowArchiveException(3, 0)
                // is raised. The return after it makes sure no later chunk is attempted.
                if (Module1.hka(ar, current, nBytes) != nBytes)
                {
                    Module1.AfxThrowArchiveException(3, 0);
                    return;
                }
                remaining -= nBytes;
                current += nBytes;
            }
        }
    }

    /// <summary>
    /// Returns the address 4 bytes past the start of the plex block, where its payload begins.
    /// </summary>
    internal static unsafe void* PlexGetData(CPlex* self) => (void*) ((IntPtr) self + 4);

    /// <summary>
    /// Passes the region handle made by CreateRectRgnIndirect to hjy together with this object and
    /// returns hjy's result. BrushCreateSolid, RgnCreateFromPath and FontCreate work the same way.
    /// </summary>
    internal static unsafe int RgnCreateRectIndirect(CRgn* self, tagRECT* lpRect) => Module1.hjy((CGdiObject*) self, (void*) Module1.CreateRectRgnIndirect(lpRect));

    internal static unsafe int BrushCreateSolid(CBrush* self, uint crColor) => Module1.hjy((CGdiObject*) self, (void*) Module1.CreateSolidBrush(crColor));

    /// <summary>
    /// Reads the device-context handle stored at offset 8. The drawing and path calls in this class
    /// use the handle at offset 4 instead.
    /// </summary>
    internal static unsafe uint DcGetBkColor(CDC* self) => Module1.GetBkColor(*(int*) ((IntPtr) self + 8));

    /// <summary>
    /// A null source region becomes a null HRGN, and a non-null one gives its handle at offset 4.
    /// The destination handle also comes from offset 4 of self.
    /// </summary>
    internal static unsafe int RgnCombine(CRgn* self, CRgn* pRgn1, CRgn* pRgn2, int nCombineMode)
    {
        void* region2 = pRgn2 == null ? null : (void*) *(int*) ((IntPtr) pRgn2 + 4);
        void* region1 = pRgn1 == null ? null : (void*) *(int*) ((IntPtr) pRgn1 + 4);
        return Module1.CombineRgn(*(int*) ((IntPtr) self + 4), (HRGN__*) region1, (HRGN__*) region2, nCombineMode);
    }

    internal static unsafe int RgnGetBox(CRgn* self, tagRECT* lpRect) => Module1.GetRgnBox(*(int*) ((IntPtr) self + 4), lpRect);

    /// <summary>
    /// Reads the element count at offset 8 before calling hnj with it and returns that value. For
    /// example, with a count of 3, hnj is given index 3 and 3 is returned.
    /// </summary>
    internal static unsafe int StringArrayAdd(CStringArray* self, char* newElement)
    {
        int index = *(int*) ((IntPtr) self + 8);
        Module1.hnj(self, index, newElement);
        return index;
    }

    /// <summary>
    /// Same pattern as StringArrayAdd: the count at offset 8 is captured before hoo runs and is
    /// returned as the index.
    /// </summary>
    internal static unsafe int DWordArrayAdd(CDWordArray* self, uint newElement)
    {
        int index = *(int*) ((IntPtr) self + 8);
        Module1.hoo(self, index, newElement);
        return index;
    }

    /// <summary>
    /// Registers pNewClass through AfxClassInit and returns self unchanged, so the call can be used
    /// as a static initializer.
    /// </summary>
    internal static unsafe AFX_CLASSINIT* ClassInit(AFX_CLASSINIT* self, CRuntimeClass* pNewClass)
    {
        Module1.AfxClassInit(pNewClass);
        return self;
    }

    /// <summary>
    /// Returns 1 only when the count at offset 12 is zero.
    /// </summary>
    internal static unsafe int ObListIsEmpty(CObList* self) => *(int*) ((IntPtr) self + 12) != 0 ? 0 : 1;

    /// <summary>
    /// A null position is rejected before it is dereferenced. The element pointer is stored at
    /// offset 8 of the position node.
    /// </summary>
    internal static unsafe CObject* ObListGetAt(CObList* self, __POSITION* position)
    {
        if (position == null)
            Module1.AfxThrowInvalidArgException();
        return *(CObject**) ((IntPtr) position + 8);
    }

    /// <summary>
    /// Passes start 0 and count -1 to hov. ByteArrayRemoveAll and StringArrayRemoveAll pass the
    /// same pair to their own helpers.
    /// </summary>
    internal static unsafe void ObArrayRemoveAll(CObArray* self) => Module1.hov(self, 0, -1);

    internal static unsafe void ByteArrayRemoveAll(CByteArray* self) => Module1.hiz(self, 0, -1);

    internal static unsafe void StringArrayRemoveAll(CStringArray* self) => Module1.how(self, 0, -1);

    /// <summary>
    /// Restores the defaults: hji runs on the string at offset 12, the int at 8 becomes 0, the
    /// scale float at 4 becomes 1.0, and the byte at 16 becomes 0.
    /// </summary>
    internal static unsafe void EngineerUnitsReset(CEngineerUnits* self)
    {
        Module1.hji((ATL.CSimpleStringW*) ((IntPtr) self + 12));
        *(int*) ((IntPtr) self + 8) = 0;
        *(float*) ((IntPtr) self + 4) = 1f;
        *(sbyte*) ((IntPtr) self + 16) = (sbyte) 0;
    }

    /// <summary>
    /// Copies the float at 4, the int at 8 and the byte at 16 directly, and hands the string at 12
    /// to hiv. It returns self so assignments can be chained.
    /// </summary>
    internal static unsafe CEngineerUnits* EngineerUnitsAssign(CEngineerUnits* self, CEngineerUnits* other)
    {
        *(float*) ((IntPtr) self + 4) = *(float*) ((IntPtr) other + 4);
        *(int*) ((IntPtr) self + 8) = *(int*) ((IntPtr) other + 8);
        Module1.hiv((ATL.CStringW*) ((IntPtr) self + 12), (ATL.CStringW*) ((IntPtr) other + 12));
        *(byte*) ((IntPtr) self + 16) = *(byte*) ((IntPtr) other + 16);
        return self;
    }

    /// <summary>
    /// Returns 1 for every object, whatever its state.
    /// </summary>
    internal static unsafe int ProgramBlockIOIsSupported(CProgramBlockIO* self) => 1;

    /// <summary>
    /// The port type is the int stored at offset 84.
    /// </summary>
    internal static unsafe PortTypeLegacy ProgramBlockIOGetPortType(CProgramBlockIO* self) => (PortTypeLegacy) *(int*) ((IntPtr) self + 84);

    /// <summary>
    /// Copies the int at offset 4 and the float at offset 8 of value into self at offsets 76 and
    /// 80, which is a sub-object starting at offset 72.
    /// </summary>
    internal static unsafe void ProgramBlockIOSetNumber(CProgramBlockIO* self, CNumberIO* value)
    {
        *(int*) ((IntPtr) self + 72 + 4) = *(int*) ((IntPtr) value + 4);
        *(float*) ((IntPtr) self + 72 + 8) = *(float*) ((IntPtr) value + 8);
    }

    /// <summary>
    /// Stores the block pointer as a 32-bit int at offset 4; IOContextIsValid later reads this slot
    /// as the owning block.
    /// </summary>
    internal static unsafe void IOContextSetBlock(CProgramBlockIOContext* self, CProgramBlock* block) => *(int*) ((IntPtr) self + 4) = (int) block;

    /// <summary>
    /// Writes the integer I/O number at offset 12, the value IOContextIsValid range-checks.
    /// </summary>
    internal static unsafe void IOContextSetIONumber(CProgramBlockIOContext* self, uint ioNum) => *(int*) ((IntPtr) self + 12) = (int) ioNum;

    /// <summary>
    /// This float overload writes offset 16, a different slot from the uint overload's offset 12,
    /// so the two values coexist.
    /// </summary>
    internal static unsafe void IOContextSetIONumber(CProgramBlockIOContext* self, float ioNum) => *(float*) ((IntPtr) self + 16) = ioNum;

    /// <summary>
    /// Fills both slots at once, copying the int at offset 4 and the float at offset 8 of ioNum
    /// into offsets 12 and 16.
    /// </summary>
    internal static unsafe void IOContextSetIONumber(CProgramBlockIOContext* self, CNumberIO* ioNum)
    {
        *(int*) ((IntPtr) self + 8 + 4) = *(int*) ((IntPtr) ioNum + 4);
        *(float*) ((IntPtr) self + 8 + 8) = *(float*) ((IntPtr) ioNum + 8);
    }

    /// <summary>
    /// Hands the initials string and the string slot at offset 20 to hiv.
    /// </summary>
    internal static unsafe void IOContextSetInitials(CProgramBlockIOContext* self, ATL.CStringW* initials) => Module1.hiv((ATL.CStringW*) ((IntPtr) self + 20), initials);

    /// <summary>
    /// The point is held as a pointer at offset 4, so this returns that stored pointer rather than
    /// an address inside the object. Number and type follow at offsets 8 and 12.
    /// </summary>
    internal static unsafe CPoint* InsertedPointGetPoint(CInsertedConnectionPoint* self) => *(CPoint**) ((IntPtr) self + 4);

    internal static unsafe uint InsertedPointGetNumber(CInsertedConnectionPoint* self) => (uint) *(int*) ((IntPtr) self + 8);

    internal static unsafe int InsertedPointGetType(CInsertedConnectionPoint* self) => *(int*) ((IntPtr) self + 12);

    /// <summary>
    /// The file save version is the int stored at offset 1060 of the document.
    /// </summary>
    internal static unsafe FileSaveVersion AdminDocGetFileSaveVersion(CFCAdminDoc* self) => (FileSaveVersion) *(int*) ((IntPtr) self + 1060);

    internal static unsafe CObject* ProgramBlockIOCreateObject()
    {
        CProgramBlockIO* memory = (CProgramBlockIO*) Module1.@new(236U);
        bool constructed = false;
        CProgramBlockIO* programBlockIO;
        try
        {
            if (memory != null)
            {
                programBlockIO = Module1.eyv(memory);
                constructed = true;
            }
            else
            {
                programBlockIO = null;
                constructed = true;
            }
        }
        finally
        {
            // constructed stays false only when eyv throws. The memory is then released through
            // OperatorDelete while the exception propagates, so the raw block is not leaked.
            if (!constructed)
                Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>) &Module1.OperatorDelete, (void*) memory);
        }
        return (CObject*) programBlockIO;
    }

    internal static unsafe CRuntimeClass* ProgramBlockIOGetRuntimeClass() => Module1.hot();

    /// <summary>
    /// Runs hje on the string at offset 12; the other fields are left untouched.
    /// </summary>
    internal static unsafe void EngineerUnitsDestroy(CEngineerUnits* self) => Module1.hje((ATL.CStringW*) ((IntPtr) self + 12));

    /// <summary>
    /// Reads the byte at ioNameSize + 1 and keeps its low four bits, returning 1 when they are
    /// below 7. For example, with ioNameSize 5, byte 6 is read; 0x23 gives 3 and returns 1, while
    /// 0x09 gives 9 and returns 0.
    /// </summary>
    internal static unsafe int IsIOTypeValid(CDeviceData* dataPtr, byte ioNameSize) => (int) (byte) ((int) Module1.DeviceDataReadByte(dataPtr, (ushort) ((uint) ioNameSize + 1U)) & 15) >= 7 ? 0 : 1;

    /// <summary>
    /// Analog maps to the string at offset 20, Digital to 24 and Host to 28. Any other value falls
    /// back to offset 20, the same as Analog.
    /// </summary>
    internal static unsafe ATL.CStringW* ProgramBlockIOGetLabel(CProgramBlockIO* self, ConfigurationTypeLegacy configType, int getPropagateValue)
    {
        switch (configType)
        {
            case ConfigurationTypeLegacy.Analog:
                return (ATL.CStringW*) ((IntPtr) self + 20);
            case ConfigurationTypeLegacy.Digital:
                return (ATL.CStringW*) ((IntPtr) self + 24);
            case ConfigurationTypeLegacy.Host:
                return (ATL.CStringW*) ((IntPtr) self + 28);
            default:
                return (ATL.CStringW*) ((IntPtr) self + 20);
        }
    }

    /// <summary>
    /// A version of exactly 1 routes to ezl, and every other version routes to ezm, with the same
    /// arguments either way.
    /// </summary>
    internal static unsafe void ProgramBlockIOGetErrors(
      CProgramBlockIO* self,
      CStringList* resultList,
      CStringList* errorList,
      int IONum,
      int* blockErrors,
      int showAll,
      CWordArray* pErrorIndex,
      int version)
    {
        if (version == 1)
            Module1.ezl(self, resultList, errorList, IONum, blockErrors, showAll, pErrorIndex);
        else
            Module1.ezm(self, resultList, errorList, IONum, blockErrors, showAll, pErrorIndex);
    }

    /// <summary>
    /// Returns 0 for every configuration type.
    /// </summary>
    internal static unsafe int ProgramBlockIOIsConnected(CProgramBlockIO* self, ConfigurationTypeLegacy type) => 0;

    /// <summary>
    /// Recomputes one pair of addresses from the other. For Digital, offsets 152 and 160 are
    /// derived from 148 and 156; for Host, it is the reverse. For example, if 148 holds 100 and
    /// addressDifference is 20, Digital sets 152 to 120, or to 80 when subtract is nonzero. Any
    /// other type changes nothing.
    /// </summary>
    internal static unsafe void ProgramBlockIOShiftAddresses(
      CProgramBlockIO* self,
      ConfigurationTypeLegacy fromType,
      uint addressDifference,
      int subtract)
    {
        if (fromType == ConfigurationTypeLegacy.Digital)
        {
            if (subtract != 0)
            {
                *(int*) ((IntPtr) self + 152) = *(int*) ((IntPtr) self + 148) - (int) addressDifference;
                *(int*) ((IntPtr) self + 160) = *(int*) ((IntPtr) self + 156) - (int) addressDifference;
            }
            else
            {
                *(int*) ((IntPtr) self + 152) = *(int*) ((IntPtr) self + 148) + (int) addressDifference;
                *(int*) ((IntPtr) self + 160) = *(int*) ((IntPtr) self + 156) + (int) addressDifference;
            }
        }
        else if (fromType == ConfigurationTypeLegacy.Host)
        {
            if (subtract != 0)
            {
                *(int*) ((IntPtr) self + 148) = *(int*) ((IntPtr) self + 152) - (int) addressDifference;
                *(int*) ((IntPtr) self + 156) = *(int*) ((IntPtr) self + 160) - (int) addressDifference;
            }
            else
            {
                *(int*) ((IntPtr) self + 148) = *(int*) ((IntPtr) self + 152) + (int) addressDifference;
                *(int*) ((IntPtr) self + 156) = *(int*) ((IntPtr) self + 160) + (int) addressDifference;
            }
        }
    }

    /// <summary>
    /// Same factory pattern as ProgramBlockIOCreateObject, with 548 bytes constructed by fab.
    /// </summary>
    internal static unsafe CObject* ProgramBlockInputCreateObject()
    {
        CProgramBlockInput* memory = (CProgramBlockInput*) Module1.@new(548U);
        bool constructed = false;
        CProgramBlockInput* programBlockInput;
        try
        {
            if (memory != null)
            {
                programBlockInput = Module1.fab(memory);
                constructed = true;
            }
            else
            {
                programBlockInput = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
                Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>) &Module1.OperatorDelete, (void*) memory);
        }
        return (CObject*) programBlockInput;
    }

    /// <summary>
    /// Inverts the byte at offset 33 and takes bit 4. The result is 1 when that bit is clear and 0
    /// when it is set; for example, 0x10 returns 0 and 0x00 returns 1.
    /// </summary>
    internal static unsafe int ProgramBlockInputIsVisible(CProgramBlockInput* self) => (int) (byte) ~*(byte*) ((IntPtr) self + 33) >> 4 & 1;

    /// <summary>
    /// ezi always runs first on the base part, so the connection check that follows sees the state
    /// after ezi. fck runs when clearAll is set or the input is not connected, fcj only when
    /// clearAll is set, and fcc always runs last.
    /// </summary>
    internal static unsafe void ProgramBlockInputClear(CProgramBlockInput* self, ConfigurationTypeLegacy type, int clearAll)
    {
        Module1.ezi((CProgramBlockIO*) self, type, clearAll);
        if (clearAll != 0 || Module1.ProgramBlockInputIsConnected(self, type) == 0)
        {
            Module1.fck(self, type);
            if (clearAll != 0)
                Module1.fcj(self, type, 0);
        }
        Module1.fcc(self, type);
    }

    internal static unsafe int ProgramBlockInputWriteUserData(
      CProgramBlockInput* self,
      CDeviceWriteData* userArray,
      uint* address,
      uint* maxAdderss,
      ushort blockNum)
    {
        // Always forwards with ConfigurationTypeLegacy.Digital, whatever the block's actual type;
        // WriteInfoData and the output versions do the same.
        return Module1.fax(self, userArray, address, maxAdderss, blockNum, ConfigurationTypeLegacy.Digital);
    }

    internal static unsafe int ProgramBlockInputWriteInfoData(
      CProgramBlockInput* self,
      CDeviceWriteData* infoArray,
      uint* address,
      uint* maxAddress,
      ushort blockNum)
    {
        return Module1.fay(self, infoArray, address, maxAddress, blockNum, ConfigurationTypeLegacy.Digital);
    }

    /// <summary>
    /// The connection lists are embedded at offsets 280, 364 and 432. An unknown type returns null,
    /// so callers must check before using the list.
    /// </summary>
    internal static unsafe CObList* ProgramBlockInputGetConnections(CProgramBlockInput* self, ConfigurationTypeLegacy type)
    {
        switch (type)
        {
            case ConfigurationTypeLegacy.Analog:
                return (CObList*) ((IntPtr) self + 280);
            case ConfigurationTypeLegacy.Digital:
                return (CObList*) ((IntPtr) self + 364);
            case ConfigurationTypeLegacy.Host:
                return (CObList*) ((IntPtr) self + 432);
            default:
                return null;
        }
    }

    /// <summary>
    /// The body writes nothing, so every point and rectangle argument keeps the value the caller
    /// passed in.
    /// </summary>
    internal static unsafe void ProgramBlockInputGetConnectionPoints(
      CProgramBlockInput* self,
      ConfigurationTypeLegacy type,
      CPoint* inputPoint,
      CPoint* outputPoint,
      CRect* inputBlockExtents,
      CRect* outputBlockExtents)
    {
    }

    internal static unsafe CEngineerUnits* ProgramBlockInputGetUnits(
      CProgramBlockInput* self,
      ConfigurationTypeLegacy type,
      int* outputUnits)
    {
        // The custom units at offset 544 are used only for Digital. For every other type, and for
        // Digital when the slot is zero or EngineerUnitsIsNotDefault returns 0, the flag is set to
        // 0 and the units come from ezu.
        if (type == ConfigurationTypeLegacy.Digital)
        {
            uint units = (uint) *(int*) ((IntPtr) self + 544);
            // The same 32-bit slot is tested as a number here and returned as a CEngineerUnits
            // pointer below. outputUnits may be null, in which case the flag is simply not
            // reported.
            if (units != 0U && Module1.EngineerUnitsIsNotDefault(units) != 0)
            {
                if (outputUnits != null)
                    *outputUnits = 1;
                return *(CEngineerUnits**) ((IntPtr) self + 544);
            }
        }
        if (outputUnits != null)
            *outputUnits = 0;
        return Module1.ezu((CProgramBlockIO*) self, type, 0);
    }

    /// <summary>
    /// Same factory pattern, with 328 bytes constructed by fct.
    /// </summary>
    internal static unsafe CObject* ProgramBlockOutputCreateObject()
    {
        CProgramBlockOutput* memory = (CProgramBlockOutput*) Module1.@new(328U);
        bool constructed = false;
        CProgramBlockOutput* programBlockOutput;
        try
        {
            if (memory != null)
            {
                programBlockOutput = Module1.fct(memory);
                constructed = true;
            }
            else
            {
                programBlockOutput = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
                Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>) &Module1.OperatorDelete, (void*) memory);
        }
        return (CObject*) programBlockOutput;
    }

    /// <summary>
    /// Uses the same bit test as ProgramBlockInputIsVisible: 1 when bit 4 of the byte at offset 33
    /// is clear.
    /// </summary>
    internal static unsafe int ProgramBlockOutputIsVisible(CProgramBlockOutput* self) => (int) (byte) ~*(byte*) ((IntPtr) self + 33) >> 4 & 1;

    internal static unsafe void ProgramBlockOutputAddConnection(
      CProgramBlockOutput* self,
      ConfigurationTypeLegacy type,
      CProgramBlock* block,
      uint inputNum)
    {
        // Builds a 32-byte connection context from block and inputNum, with nothing selected,
        // before adding it to the list for type. If @new returns null, hjb receives a null
        // element.
        CProgramBlockIOContext* memory = (CProgramBlockIOContext*) Module1.@new(32U);
        bool constructed = false;
        CProgramBlockIOContext* ioContext;
        try
        {
            if (memory != null)
            {
                ioContext = Module1.cra(memory, block, inputNum, ItemSelected.Nothing, 0);
                constructed = true;
            }
            else
            {
                ioContext = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
                Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>) &Module1.OperatorDelete, (void*) memory);
        }
        // fdd picks the connection list for the given type, and the new context is handed to hjb
        // with that list.
        Module1.hjb(Module1.fdd(self, type), (CObject*) ioContext);
    }

    /// <summary>
    /// The head position is read from offset 4 of the list that fdd returns for the given type.
    /// </summary>
    internal static unsafe __POSITION* ProgramBlockOutputGetHeadPosition(CProgramBlockOutput* self, ConfigurationTypeLegacy type) => *(__POSITION**) ((IntPtr) Module1.fdd(self, type) + 4);

    internal static unsafe int ProgramBlockOutputWriteUserData(
      CProgramBlockOutput* self,
      CDeviceWriteData* userArray,
      uint* address,
      uint* maxAddress,
      ushort blockNum)
    {
        return Module1.fdn(self, userArray, address, maxAddress, blockNum, ConfigurationTypeLegacy.Digital);
    }

    internal static unsafe int ProgramBlockOutputWriteInfoData(
      CProgramBlockOutput* self,
      CDeviceWriteData* infoArray,
      uint* address,
      uint* maxAddress,
      ushort blockNum)
    {
        return Module1.fdo(self, infoArray, address, maxAddress, blockNum, ConfigurationTypeLegacy.Digital);
    }

    /// <summary>
    /// A context with no block counts as valid. With a block, the I/O number is invalid when it is
    /// 0 or greater than ery(block, 0). For example, if ery returns 4, then 4 is valid while 0 and
    /// 5 are not.
    /// </summary>
    internal static unsafe int IOContextIsValid(CProgramBlockIOContext* self)
    {
        int valid = 1;
        CProgramBlock* block = *(CProgramBlock**) ((IntPtr) self + 4);
        if (block != null)
        {
            uint ioNum = (uint) *(int*) ((IntPtr) self + 12);
            if (ioNum == 0U)
                valid = 0;
            if ((int) ioNum > Module1.ery(block, 0))
                valid = 0;
        }
        return valid;
    }

    /// <summary>
    /// A tagRECT is laid out as two POINTs, so a count of 2 converts its top-left and bottom-right
    /// corners through the handle at offset 8.
    /// </summary>
    internal static unsafe void DcLogicalToDevice(CDC* self, tagRECT* lpRect) => Module1.LPtoDP(*(int*) ((IntPtr) self + 8), (tagPOINT*) lpRect, 2);

    internal static unsafe int DcExtTextOut(
      CDC* self,
      int x,
      int y,
      uint nOptions,
      tagRECT* lpRect,
      ATL.CStringW* str,
      int* lpDxWidths)
    {
        // The text pointer and character count both come from the same string, via hiw and hit, so
        // the length matches the buffer that ExtTextOutW draws.
        return Module1.ExtTextOutW(*(int*) ((IntPtr) self + 4), x, y, nOptions, lpRect, Module1.hiw((ATL.CSimpleStringW*) str), (uint) Module1.hit((ATL.CSimpleStringW*) str), lpDxWidths);
    }

    internal static unsafe int RgnCreateFromPath(CRgn* self, CDC* pDC) => Module1.hjy((CGdiObject*) self, (void*) Module1.PathToRegion(*(int*) ((IntPtr) pDC + 4)));

    internal static unsafe int DcEndPath(CDC* self) => Module1.EndPath(*(int*) ((IntPtr) self + 4));

    internal static unsafe int DcCloseFigure(CDC* self) => Module1.CloseFigure(*(int*) ((IntPtr) self + 4));

    /// <summary>
    /// A region is built from a GDI path in this order: DcBeginPath, then drawing and
    /// DcCloseFigure, then DcEndPath, and finally RgnCreateFromPath, which calls PathToRegion on
    /// the device context's handle.
    /// </summary>
    internal static unsafe int DcBeginPath(CDC* self) => Module1.BeginPath(*(int*) ((IntPtr) self + 4));

    internal static unsafe void DcLogicalToDevice(CDC* self, tagPOINT* lpPoints, int nCount) => Module1.LPtoDP(*(int*) ((IntPtr) self + 8), lpPoints, nCount);

    /// <summary>
    /// Layout is left at 0, top at 4, right at 8 and bottom at 12. Each inverted pair is swapped;
    /// for example, {10, 5, 2, 8} becomes {2, 5, 10, 8}.
    /// </summary>
    internal static unsafe void RectNormalize(CRect* self)
    {
        int right = *(int*) ((IntPtr) self + 8);
        int left = *(int*) self;
        if (left > right)
        {
            *(int*) self = right;
            *(int*) ((IntPtr) self + 8) = left;
        }
        int top = *(int*) ((IntPtr) self + 4);
        int bottom = *(int*) ((IntPtr) self + 12);
        if (top <= bottom)
            return;
        *(int*) ((IntPtr) self + 4) = bottom;
        *(int*) ((IntPtr) self + 12) = top;
    }

    /// <summary>
    /// Returns 1 only when all four coordinates are zero. A rectangle with zero width but a nonzero
    /// position returns 0.
    /// </summary>
    internal static unsafe int RectIsNull(CRect* self) => (*(int*) self != 0 || *(int*) ((IntPtr) self + 8) != 0 || *(int*) ((IntPtr) self + 4) != 0 || *(int*) ((IntPtr) self + 12) != 0 ? 0 : 1) == 0 ? 0 : 1;

    /// <summary>
    /// Reinterprets the pointer without copying, so writes through the result change this
    /// rectangle.
    /// </summary>
    internal static unsafe tagRECT* RectToTagRect(CRect* self) => (tagRECT*) self;

    internal static unsafe void RectSetEmpty(CRect* self) => Module1.SetRectEmpty((tagRECT*) self);

    internal static unsafe uint DcGetTextAlign(CDC* self) => Module1.GetTextAlign(*(int*) ((IntPtr) self + 8));

    internal static unsafe int FontCreate(
      CFont* self,
      int nHeight,
      int nWidth,
      int nEscapement,
      int nOrientation,
      int nWeight,
      byte bItalic,
      byte bUnderline,
      byte cStrikeOut,
      byte nCharSet,
      byte nOutPrecision,
      byte nClipPrecision,
      byte nQuality,
      byte nPitchAndFamily,
      char* lpszFacename)
    {
        return Module1.hjy((CGdiObject*) self, (void*) Module1.CreateFontW(nHeight, nWidth, nEscapement, nOrientation, nWeight, bItalic, bUnderline, cStrikeOut, nCharSet, nOutPrecision, nClipPrecision, nQuality, nPitchAndFamily, lpszFacename));
    }

    /// <summary>
    /// A null object yields a null handle instead of being dereferenced.
    /// </summary>
    internal static unsafe void* GdiObjectGetSafeHandle(CGdiObject* self) => self == null ? null : (void*) *(int*) ((IntPtr) self + 4);

    /// <summary>
    /// The uint is reinterpreted as an int for cqe; its bit pattern is unchanged.
    /// </summary>
    internal static unsafe CArchive* ArchiveReadUInt(CArchive* archive, uint* u) => Module1.cqe(archive, (int*) u);

    internal static unsafe void BlockPosReset(CBlockPos* self)
    {
    }

    /// <summary>
    /// Returns 1 only when all of these hold: byte 0 has bit 0 set, byte 1 is zero, byte 0 has no
    /// bits set under mask 0xEE, and neither the word at offset 4 nor the word at offset 6 equals
    /// 65535. Byte 0 can therefore only be 0x01 or 0x11, the two flag values that WriteBlockHeader
    /// passes.
    /// </summary>
    internal static unsafe int IsBlockDataValid(CDeviceData* dataPtr) => (int) (byte) ((uint) Module1.DeviceDataReadByte(dataPtr, (ushort) 0) & 1U) == 0 || Module1.DeviceDataReadByte(dataPtr, (ushort) 1) != (ushort) 0 || ((int) Module1.DeviceDataReadByte(dataPtr, (ushort) 0) & 238) != 0 || ((int) Module1.DeviceDataReadUInt16(dataPtr, (ushort) 4) == 65535 ? 1 : (int) Module1.DeviceDataReadUInt16(dataPtr, (ushort) 6) != 65535 ? 0 : 1) != 0 ? 0 : 1;

    internal static unsafe void WriteBlockHeader(CDeviceWriteData* array, CPoint* origin, ushort blockNum, int visible)
    {
        // The flags are 1, or 17 when visible, which adds bit 4. Each origin coordinate is divided
        // by 9 with truncation toward zero before being narrowed to ushort; for example, origin
        // (95, 40) gives 10 and 4.
        byte flags = 1;
        if (visible != 0)
            flags = (byte) 17;
        Module1.cjz(array, flags);
        Module1.cjz(array, (byte) 0);
        Module1.ckb(array, blockNum);
        Module1.ckb(array, (ushort) (*(int*) origin / 9));
        Module1.ckb(array, (ushort) (*(int*) ((IntPtr) origin + 4) / 9));
    }

    /// <summary>
    /// The event cursor keeps its name at offset 4, a channel pointer at 8, a position point at 12
    /// (so GetX and SetX act on its x), a float value at 20, and a display point at 24.
    /// </summary>
    internal static unsafe ATL.CStringW* EventCursorGetName(CEventCursor* self) => (ATL.CStringW*) ((IntPtr) self + 4);

    internal static unsafe CChannelData* EventCursorGetChannel(CEventCursor* self) => *(CChannelData**) ((IntPtr) self + 8);

    internal static unsafe CPoint* EventCursorGetPosition(CEventCursor* self) => (CPoint*) ((IntPtr) self + 12);

    internal static unsafe int EventCursorGetX(CEventCursor* self) => *(int*) ((IntPtr) self + 12);

    internal static unsafe void EventCursorSetX(CEventCursor* self, int x) => *(int*) ((IntPtr) self + 12) = x;

    internal static unsafe CPoint* EventCursorGetDisplayPosition(CEventCursor* self) => (CPoint*) ((IntPtr) self + 24);

    internal static unsafe void EventCursorSetDisplayX(CEventCursor* self, int x) => *(int*) ((IntPtr) self + 24) = x;

    internal static unsafe float EventCursorGetValue(CEventCursor* self) => *(float*) ((IntPtr) self + 20);

    /// <summary>
    /// The Bode cursor's two values are floats at offsets 40 and 44.
    /// </summary>
    internal static unsafe float BodeCursorGetFirstValue(CBodeEventCursor* self) => *(float*) ((IntPtr) self + 40);

    internal static unsafe float BodeCursorGetSecondValue(CBodeEventCursor* self) => *(float*) ((IntPtr) self + 44);

    internal static unsafe CRuntimeClass* EventCursorGetRuntimeClass() => Module1.fji();

    internal static unsafe void BodeChannelDraw(
      CBodeChannelData* self,
      CDC* dc,
      CPoint* startPt,
      CSize* frameSize,
      ChannelPlotOptions* pPlotOptions,
      int displayNum,
      int usePreviousYPos)
    {
    }

    /// <summary>
    /// Projects pt onto the segment from pt1 to pt2 using ratio t, then measures to the nearest
    /// point of the segment: pt1 when t is below 0, pt2 when t is above 1, and the foot of the
    /// projection otherwise. The function always returns 1.
    /// </summary>
    internal static unsafe int DistanceToLine(CPoint* pt1, CPoint* pt2, CPoint* pt, float* pDistance)
    {
        float startX = (float) *(int*) pt1;
        float startY = (float) *(int*) ((IntPtr) pt1 + 4);
        float endX = (float) *(int*) pt2;
        float endY = (float) *(int*) ((IntPtr) pt2 + 4);
        float pointX = (float) *(int*) pt;
        float pointY = (float) *(int*) ((IntPtr) pt + 4);
        float dx = (float) ((double) endX - (double) startX);
        float dy = (float) ((double) endY - (double) startY);
        double lengthSquared = (double) dx * (double) dx + (double) dy * (double) dy;
        // A zero-length segment forces t to 0, so the distance is measured to pt1 and there is no
        // division by zero.
        float ratio = lengthSquared == 0.0 ? 0f : (float) ((((double) pointX - (double) startX) * (double) dx + ((double) pointY - (double) startY) * (double) dy) / lengthSquared);
        if (ratio < 0f)
        {
            dx = (float) ((double) pointX - (double) startX);
            dy = (float) ((double) pointY - (double) startY);
        }
        else if (ratio > 1f)
        {
            dx = (float) ((double) pointX - (double) endX);
            dy = (float) ((double) pointY - (double) endY);
        }
        else
        {
            // For example, pt1 (0,0), pt2 (10,0) and pt (5,3) give t = 0.5, a foot at (5,0), and
            // distance 3. With pt (-4,3), t is negative, so the distance to pt1 is 5.
            dx = (float) ((double) pointX - (double) (float) ((double) ratio * (double) dx + startX));
            dy = (float) ((double) pointY - (double) (float) ((double) ratio * (double) dy + startY));
        }
        double distanceX = dx;
        double distanceY = dy;
        *pDistance = (float) Math.Sqrt((double) (float) (distanceX * distanceX + distanceY * distanceY));
        return 1;
    }

    /// <summary>
    /// Same factory pattern, with 56 bytes constructed by ffx.
    /// </summary>
    internal static unsafe CObject* BodeCursorCreateObject()
    {
        CBodeEventCursor* memory = (CBodeEventCursor*) Module1.@new(56U);
        bool constructed = false;
        CBodeEventCursor* bodeEventCursor;
        try
        {
            if (memory != null)
            {
                bodeEventCursor = Module1.ffx(memory);
                constructed = true;
            }
            else
            {
                bodeEventCursor = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
                Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>) &Module1.OperatorDelete, (void*) memory);
        }
        return (CObject*) bodeEventCursor;
    }

    internal static unsafe CRuntimeClass* BodeCursorGetRuntimeClass() => Module1.fjz();

    /// <summary>
    /// Hits only when pt.x is within 5 of the display x at offset 24 and pt.y is within 5 of either
    /// the int at 48 or the int at 52. For example, with display x 100, a pt.x of 105 qualifies and
    /// 106 does not.
    /// </summary>
    internal static unsafe int BodeCursorHitTest(CBodeEventCursor* self, CPoint* pt)
    {
        int hit = 0;
        if (Math.Abs(*(int*) pt - *(int*) ((IntPtr) self + 24)) <= 5)
        {
            int y = *(int*) ((IntPtr) pt + 4);
            if (Math.Abs(y - *(int*) ((IntPtr) self + 48)) <= 5 || Math.Abs(y - *(int*) ((IntPtr) self + 52)) <= 5)
                hit = 1;
        }
        return hit;
    }

    /// <summary>
    /// An empty array, with a count of 0 at offset 8, gives -1.
    /// </summary>
    internal static unsafe int DWordArrayGetUpperBound(CDWordArray* self) => *(int*) ((IntPtr) self + 8) - 1;

    internal static int abs(int _X) => Math.Abs(_X);

    /// <summary>
    /// The float is widened to double for Math.Sqrt and narrowed back. A negative argument gives
    /// NaN.
    /// </summary>
    internal static float sqrtf(float _X) => (float) Math.Sqrt((double) _X);

    internal static float sqrt(float _X) => (float) Math.Sqrt((double) _X);

    internal static unsafe int DcRoundRect(
      CDC* self,
      int x1,
      int y1,
      int x2,
      int y2,
      int x3,
      int y3)
    {
        return Module1.RoundRect(*(int*) ((IntPtr) self + 4), x1, y1, x2, y2, x3, y3);
    }

    /// <summary>
    /// Math.Log10 returns negative infinity for 0 and NaN for a negative input; log10 below behaves
    /// the same.
    /// </summary>
    internal static float log10f(float _X) => (float) Math.Log10((double) _X);

    internal static float log10(float _X) => (float) Math.Log10((double) _X);

    /// <summary>
    /// The event info stores strings at offsets 60, 64 and 76, its number at 68, and its start and
    /// end times embedded at 344 and 364.
    /// </summary>
    internal static unsafe ATL.CStringW* EventInfoGetName(CEventInfo* self) => (ATL.CStringW*) ((IntPtr) self + 60);

    internal static unsafe ATL.CStringW* EventInfoGetDescription(CEventInfo* self) => (ATL.CStringW*) ((IntPtr) self + 64);

    internal static unsafe uint EventInfoGetNumber(CEventInfo* self) => (uint) *(int*) ((IntPtr) self + 68);

    internal static unsafe ATL.CStringW* EventInfoGetDevice(CEventInfo* self) => (ATL.CStringW*) ((IntPtr) self + 76);

    internal static unsafe CTimeMSec* EventInfoGetStartTime(CEventInfo* self) => (CTimeMSec*) ((IntPtr) self + 344);

    internal static unsafe CTimeMSec* EventInfoGetEndTime(CEventInfo* self) => (CTimeMSec*) ((IntPtr) self + 364);

    internal static unsafe IEvent* EventComGetEvent(CEventCOM* self) => *(IEvent**) ((IntPtr) self + 4);

    /// <summary>
    /// The values are copied out of min and max; the pointers themselves are not kept.
    /// </summary>
    internal static unsafe void ChannelSetRange(CChannelData* self, float* min, float* max)
    {
        *(float*) ((IntPtr) self + 44) = *min;
        *(float*) ((IntPtr) self + 48) = *max;
    }

    /// <summary>
    /// Stores the array pointer itself rather than a copy, so later changes to that array are seen
    /// through the channel.
    /// </summary>
    internal static unsafe void ChannelSetData(CChannelData* self, CFloatArray* data) => *(CFloatArray**) ((IntPtr) self + 56) = data;

    /// <summary>
    /// Each Bode setter dereferences its argument and stores the value. Only the linked-data setter
    /// keeps a pointer.
    /// </summary>
    internal static unsafe void BodeChannelSetLinkedData(CBodeChannelData* self, CBodeChannelData* pData) => *(CBodeChannelData**) ((IntPtr) self + 60) = pData;

    internal static unsafe void BodeChannelSetPixelsPerDiv(CBodeChannelData* self, int* pixPerDiv) => *(int*) ((IntPtr) self + 64) = *pixPerDiv;

    internal static unsafe void BodeChannelSetUnitsPerDiv(CBodeChannelData* self, double* unitsPerDiv) => *(double*) ((IntPtr) self + 72) = *unitsPerDiv;

    internal static unsafe void BodeChannelSetStartValue(CBodeChannelData* self, int* startVal) => *(int*) ((IntPtr) self + 80) = *startVal;

    internal static unsafe void BodeChannelSetLogPixelsPerDiv(CBodeChannelData* self, int* pixPerDiv) => *(int*) ((IntPtr) self + 84) = *pixPerDiv;

    internal static unsafe void BodeChannelSetLogStartValue(CBodeChannelData* self, double* startVal) => *(double*) ((IntPtr) self + 88) = *startVal;

    /// <summary>
    /// Same factory pattern, with 400 bytes constructed by fhc.
    /// </summary>
    internal static unsafe CObject* BodeDocCreateObject()
    {
        CBodeEventDoc* memory = (CBodeEventDoc*) Module1.@new(400U);
        bool constructed = false;
        CBodeEventDoc* bodeEventDoc;
        try
        {
            if (memory != null)
            {
                bodeEventDoc = Module1.fhc(memory);
                constructed = true;
            }
            else
            {
                bodeEventDoc = null;
                constructed = true;
            }
        }
        finally
        {
            if (!constructed)
                Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>) &Module1.OperatorDelete, (void*) memory);
        }
        return (CObject*) bodeEventDoc;
    }

    internal static unsafe CRuntimeClass* BodeDocGetRuntimeClass() => Module1.fun();

    /// <summary>
    /// The flag at offset 304 is set to 1 only after fvd reports success; on failure it is left as
    /// it was.
    /// </summary>
    internal static unsafe int BodeDocOnOpenDocument(CBodeEventDoc* self, char* lpszPathName)
    {
        int result = Module1.fvd((CEventDoc*) self, lpszPathName);
        if (result != 0)
            *(int*) ((IntPtr) self + 304) = 1;
        return result;
    }

    internal static unsafe void BodeDocSetTitle(CBodeEventDoc* self, char* lpszTitle) => Module1.hmz((CDocument*) self, lpszTitle);

    internal static unsafe void BodeDocOnCloseDocument(CBodeEventDoc* self) => Module1.fva((CEventDoc*) self);

    internal static unsafe int BodeDocOnSaveDocument(CBodeEventDoc* self, char* lpszPathName) => Module1.fvc((CEventDoc*) self, lpszPathName);

    internal static unsafe int BodeDocDoSave(CBodeEventDoc* self, char* lpszPathName) => Module1.fvf((CEventDoc*) self, lpszPathName);

    internal static unsafe int BodeDocSaveModified(CBodeEventDoc* self) => Module1.fvu((CEventDoc*) self);

    /// <summary>
    /// For example, fmin 23.7 becomes 20 and fmin -23.7 becomes -30, while fmax 23.7 becomes 30 and
    /// fmax -23.7 becomes -20. An exact positive multiple such as fmax 20 still goes up to 30, fmax
    /// 0 gives 10, and an exact negative fmin such as -20 goes down to -30.
    /// </summary>
    internal static unsafe void BodeDocRoundRange(
      CBodeEventDoc* self,
      float* fmin,
      float* fmax,
      int* imin,
      int* imax)
    {
        // The step adds one extra multiple of 10 in magnitude: for a negative min it pushes the
        // value down, and for a non-negative max it pushes the value up. Dividing by -10 and
        // truncating toward zero yields the negated whole tens, and subtracting them adds those
        // tens back.
        int minStep = (double) *fmin >= 0.0 ? 0 : 1;
        float minValue = *fmin;
        int roundedMin = (minStep - (int) ((double) Math.Abs(minValue) / -10.0)) * 10;
        *imin = roundedMin;
        if ((double) *fmin < 0.0)
            *imin = -roundedMin;
        int maxStep = (double) *fmax >= 0.0 ? 1 : 0;
        float maxValue = *fmax;
        int roundedMax = (maxStep - (int) ((double) Math.Abs(maxValue) / -10.0)) * 10;
        *imax = roundedMax;
        if ((double) *fmax >= 0.0)
            return;
        *imax = -roundedMax;
    }

    internal static unsafe void BodeDocSetEvent(CBodeEventDoc* self, IEvent* @event) => Module1.fux((CEventDoc*) self, @event);

    internal static unsafe void BodeDocUpdate(CBodeEventDoc* self) => Module1.fvl((CEventDoc*) self);

    internal static unsafe CArchive* ArchiveWriteString(CArchive* archive, ATL.CStringW* str)
    {
        // The length argument is in characters, while the byte count below is characters times 2
        // for UTF-16. For example, a 5-character string writes 10 bytes.
        Module1.AfxWriteStringLength(archive, (uint) Module1.hit((ATL.CSimpleStringW*) str), (byte) 1);
        Module1.hjx(archive, (void*) Module1.hiw((ATL.CSimpleStringW*) str), (uint) (Module1.hit((ATL.CSimpleStringW*) str) << 1));
        return archive;
    }

    internal static float fabsf(float _X) => (float) Math.Abs((double) _X);

    internal static float fabs(float _X) => (float) Math.Abs((double) _X);

    internal static unsafe CArchive* ArchiveReadSize(CArchive* ar, tagSIZE* size)
    {
        // Exactly 8 bytes, the two 32-bit members of tagSIZE, must come back from hka; any
        // shortfall raises AfxThrowArchiveException(3, 0).
        if (Module1.hka(ar, (void*) size, 8U) != 8U)
            Module1.AfxThrowArchiveException(3, 0);
        return ar;
    }

    internal static unsafe ATL.CStringW* RecordControlGetText(CSRecordControl* self) => (ATL.CStringW*) ((IntPtr) self + 72);

    internal static unsafe void BootDlgDoDataExchange(CBootDlg* self, CDataExchange* pDX)
    {
        // Binds five control members at offsets 148 through 612. It then exchanges the strings at
        // 728, used as the file name by the other handlers, and 732, used as the status text.
        Module1.DDX_Control(pDX, 1279, (CWnd*) ((IntPtr) self + 148));
        Module1.DDX_Control(pDX, 1276, (CWnd*) ((IntPtr) self + 264));
        Module1.DDX_Control(pDX, 3, (CWnd*) ((IntPtr) self + 380));
        Module1.DDX_Control(pDX, 2, (CWnd*) ((IntPtr) self + 496));
        Module1.DDX_Control(pDX, 1277, (CWnd*) ((IntPtr) self + 612));
        Module1.DDX_Text(pDX, 1276, (ATL.CStringW*) ((IntPtr) self + 728));
        Module1.DDX_Text(pDX, 1278, (ATL.CStringW*) ((IntPtr) self + 732));
    }

    internal static unsafe AFX_MSGMAP* BootDlgGetMessageMap(CBootDlg* self) => Module1.fig();

    internal static unsafe int BootDlgOnInitDialog(CBootDlg* self)
    {
        // hpj runs on the dialog base before anything else. The file-name string at 728 is then
        // filled by hiv from the address 72 bytes past the pointer held at offset 740.
        Module1.hpj((CDialog*) self);
        CBootDlg* fileName = (CBootDlg*) ((IntPtr) self + 728);
        Module1.hiv((ATL.CStringW*) fileName, *(int*) ((IntPtr) self + 740) + 72);
        // When hjn returns true for the file name, the control at 612 is passed to hpi with 0.
        // hph(self, 0) then runs, and the handler returns 1.
        if (Module1.hjn((ATL.CSimpleStringW*) fileName))
            Module1.hpi((CWnd*) ((IntPtr) self + 612), 0);
        Module1.hph((CWnd*) self, 0);
        return 1;
    }

    internal static unsafe void BootDlgOnFileChanged(CBootDlg* self)
    {
        // hph(self, 1) runs before the file name at 728 is checked. The control at 612 then gets 1
        // when hjn returns false and 0 when it returns true.
        Module1.hph((CWnd*) self, 1);
        int enable = !Module1.hjn((ATL.CSimpleStringW*) ((IntPtr) self + 728)) ? 1 : 0;
        Module1.hpi((CWnd*) ((IntPtr) self + 612), enable);
    }

    internal static unsafe void BootDlgOnStart(CBootDlg* self)
    {
        // OnStart, OnProgress and OnComplete each rebuild the status string at 732 from a
        // different resource number. OnProgress also passes dataSize and destAddress to hjw. All
        // three then call hph(self, 0).
        Module1.hkg((ATL.CStringW*) ((IntPtr) self + 732), 664U);
        Module1.hph((CWnd*) self, 0);
    }

    internal static unsafe void BootDlgOnProgress(CBootDlg* self, int dataSize, uint destAddress)
    {
        Module1.hjw((ATL.CStringW*) ((IntPtr) self + 732), 669U, dataSize, destAddress);
        Module1.hph((CWnd*) self, 0);
    }

    internal static unsafe void BootDlgOnComplete(CBootDlg* self)
    {
        Module1.hkg((ATL.CStringW*) ((IntPtr) self + 732), 671U);
        Module1.hph((CWnd*) self, 0);
    }

    internal static unsafe void BootDlgGetModuleState(CBootDlg* self) => Module1.AfxGetModuleState();

    /// <summary>
    /// Takes a DC of the dialog window, repaints it with UpdateColors using that DC's output
    /// handle, and releases the DC.
    /// </summary>
    internal static unsafe void BootDlgOnSetFocus(CBootDlg* self, CWnd* pFocusWnd)
    {
        // The device-context wrapper comes from hoe applied to GetDC on the window handle at
        // offset 32, the same way WndGetDC builds it.
        CDC* cdc = Module1.hoe(Module1.GetDC(*(int*) ((IntPtr) self + 32)));
        Module1.UpdateColors(*(int*) ((IntPtr) cdc + 4));
        Module1.CWnd_ReleaseDC((CWnd*) self, cdc);
    }

    internal static unsafe int DialogCreate(CDialog* self, uint nIDTemplate, CWnd* pParentWnd)
    {
        // nIDTemplate is narrowed to ushort, so only its low 16 bits reach fis; for example, 70000
        // becomes 4464.
        return Module1.fis(self, (ushort) nIDTemplate, pParentWnd);
    }

    internal static unsafe CDC* WndGetDC(CWnd* self) => Module1.hoe(Module1.GetDC(*(int*) ((IntPtr) self + 32)));

    internal static unsafe void DcUpdateColors(CDC* self) => Module1.UpdateColors(*(int*) ((IntPtr) self + 4));

    internal static unsafe HICON__* ViewCommandStateGetCursor(CViewCommandState* self) => *(HICON__**) ((IntPtr) self + 12);

    /// <summary>
    /// The cursor handle is stored as a 32-bit int at offset 12, the slot ViewCommandStateGetCursor
    /// reads.
    /// </summary>
    internal static unsafe void ViewCommandStateSetCursor(CViewCommandState* self, HICON__* cursor) => *(int*) ((IntPtr) self + 12) = (int) cursor;

    /// <summary>
    /// The configuration type is the int stored at offset 272 of the view.
    /// </summary>
    internal static unsafe ConfigurationTypeLegacy DrawViewGetConfigurationType(CDrawView* self) => (ConfigurationTypeLegacy) *(int*) ((IntPtr) self + 272);
}
