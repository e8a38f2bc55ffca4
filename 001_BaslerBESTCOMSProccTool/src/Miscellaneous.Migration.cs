/*
 * Reads and writes fields of native objects by adding fixed byte offsets to raw pointers, and
 * walks linked lists whose nodes hold the next node pointer at offset 0 and the element pointer at
 * offset 8. The table types share one iteration protocol. A GetHeadPosition call returns the first
 * node. Each GetNext call returns that node's element and moves the caller's position to the next
 * node, and it calls AfxThrowInvalidArgException when the position is already null. The array
 * accessors compare the index with the stored count before computing an element address, and all
 * pointer fields are stored and read as 4-byte ints. Further helpers build and copy entries that
 * pair a ushort key with a CAttnInfo pointer, and thin wrappers cover a Win32 critical section and
 * simple tests on device-data bytes.
 */
using System;
using Basler.BESTCOMSPro.DataLibrary;

partial class Module1
{
    /// <summary>
    /// Reads the 8-byte double at offset 376. With dbi (384), dbj (388) and dbk (392) it covers a
    /// run of adjacent fields: two ints sit between two doubles, with no gap between them.
    /// </summary>
    internal static unsafe double dbh(CBodeEventDoc* b)
    {
        return *(double*)((IntPtr)b + 376);
    }

    internal static unsafe int dbi(CBodeEventDoc* b)
    {
        return *(int*)((IntPtr)b + 384);
    }

    internal static unsafe int dbj(CBodeEventDoc* b)
    {
        return *(int*)((IntPtr)b + 388);
    }

    internal static unsafe double dbk(CBodeEventDoc* b)
    {
        return *(double*)((IntPtr)b + 392);
    }

    /// <summary>
    /// The count sits at offset 8, the same field that the bounds checks in dby, dbz and the other
    /// array accessors read.
    /// </summary>
    internal static unsafe int CDWordArrayGetSize(CDWordArray* b)
    {
        return *(int*)((IntPtr)b + 8);
    }

    /// <summary>
    /// Reads the ushort at offset 158, directly after the ushort at 156 that dcq returns.
    /// </summary>
    internal static unsafe ushort dbo(CProgramBlock* b)
    {
        return *(ushort*)((IntPtr)b + 158);
    }

    /// <summary>
    /// Compares the first byte at cmd with the byte at offset 352, both as unsigned values. It
    /// returns 0 when the command byte is greater and 1 when it is less or equal. Example: *cmd = 5
    /// against a stored 3 gives 0, and *cmd = 3 gives 1.
    /// </summary>
    internal static unsafe int dbp(CFCAdminDoc* b, byte* cmd)
    {
        int num;

        if ((uint)(*cmd) > (uint)(*(byte*)((IntPtr)b + 352)))
            num = 0;
        else
            num = 1;

        return num;
    }

    /// <summary>
    /// Leaves the memory at b untouched. It reads the int at offset 4 of the module state returned
    /// by AfxGetModuleState, passes it to hkz, and returns b unchanged so the call can be used as
    /// an expression.
    /// </summary>
    internal static unsafe CWaitCursor* ConstructCWaitCursor(CWaitCursor* b)
    {
        hkz(*(int*)((IntPtr)AfxGetModuleState() + 4));
        return b;
    }

    /// <summary>
    /// dbv and dbw read adjacent ints at offsets 464 and 468. dhc writes the int at 460, just
    /// before them.
    /// </summary>
    internal static unsafe int dbv(CProgramBlockInput* b)
    {
        return *(int*)((IntPtr)b + 464);
    }

    internal static unsafe int dbw(CProgramBlockInput* b)
    {
        return *(int*)((IntPtr)b + 468);
    }

    /// <summary>
    /// Stores ioNum at offset 252 with no range check.
    /// </summary>
    internal static unsafe void dbx(CDrawView* b, int ioNum)
    {
        *(int*)((IntPtr)b + 252) = ioNum;
    }

    /// <summary>
    /// Checks that 0 &lt;= nIndex &lt; count, with the count read at offset 8. Otherwise it calls
    /// AfxThrowInvalidArgException before touching any element. The buffer pointer is read from
    /// offset 4 as a 4-byte value, and elements are 4 bytes apart, so index 3 resolves to buffer +
    /// 12. The result points into the array's own storage, so writes through it change the array.
    /// </summary>
    internal static unsafe uint* dby(CDWordArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (uint*)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex * 4);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Performs the same range check and address arithmetic as dby, with a 4-byte stride and the
    /// throw for an index outside [0, count).
    /// </summary>
    internal static unsafe uint* dbz(CDWordArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (uint*)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex * 4);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// String elements are also 4 bytes apart, so the address is buffer + nIndex * 4. With a count
    /// of 0, every index fails the check, including 0.
    /// </summary>
    internal static unsafe ATL.CStringW* dca(CStringArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (ATL.CStringW*)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex * 4);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Performs the same check and the same 4-byte stride as dca.
    /// </summary>
    internal static unsafe ATL.CStringW* dcb(CStringArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (ATL.CStringW*)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex * 4);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Byte arrays use a 1-byte stride, so index 3 resolves to buffer + 3. The same [0, count)
    /// check guards the access.
    /// </summary>
    internal static unsafe byte* dcc(CByteArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (byte*)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Performs the same 1-byte-stride lookup and range check as dcc.
    /// </summary>
    internal static unsafe byte* dcd(CByteArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (byte*)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Returns the address of the slot that holds the object pointer, not the object itself.
    /// Dereference the result once more to reach the CObject.
    /// </summary>
    internal static unsafe CObject** dce(CObArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (CObject**)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex * 4);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Performs the same slot lookup and range check as dce.
    /// </summary>
    internal static unsafe CObject** dcf(CObArray* b, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((IntPtr)b + 8))
        {
            return (CObject**)((IntPtr)(*(int*)((IntPtr)b + 4)) + nIndex * 4);
        }
        else
        {
            AfxThrowInvalidArgException();
            return null;
        }
    }

    /// <summary>
    /// Overwrites only the float at offset 8. It leaves the int at offset 4 as it was; that int is
    /// set by the three-argument overload and read by WordBitsAsFloat.
    /// </summary>
    internal static unsafe void NumberIOSetValue(CNumberIO* b, float* value)
    {
        *(float*)((IntPtr)b + 8) = *value;
    }

    /// <summary>
    /// Reads an 8-byte signed value at offset 1208.
    /// </summary>
    internal static unsafe long dcg(CFCAdminDoc* b)
    {
        return *(long*)((IntPtr)b + 1208);
    }

    /// <summary>
    /// Inverts dci: returns 1 when dci returns 0, and 0 for every other value.
    /// </summary>
    internal static unsafe int dch(ProductInfo* b)
    {
        int num;

        if (dci(b) == 0)
            num = 1;
        else
            num = 0;

        return num;
    }

    /// <summary>
    /// dcj through dcn read the single bytes at offsets 151 to 155 as they are, with no further
    /// decoding.
    /// </summary>
    internal static unsafe byte dcj(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 151);
    }

    internal static unsafe byte dck(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 152);
    }

    internal static unsafe byte dcl(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 153);
    }

    internal static unsafe byte dcm(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 154);
    }

    internal static unsafe byte dcn(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 155);
    }

    /// <summary>
    /// Extracts bit 1 of the byte at offset 155, the byte that dcn returns whole; dcp extracts bit
    /// 3 of the same byte. Example: a byte of 10 (binary 1010) gives 1 from both. A byte of 2 gives
    /// 1 here and 0 from dcp.
    /// </summary>
    internal static unsafe int dco(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 155) >> 1 & 1;
    }

    internal static unsafe int dcp(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 155) >> 3 & 1;
    }

    internal static unsafe ushort dcq(CProgramBlock* b)
    {
        return *(ushort*)((IntPtr)b + 156);
    }

    /// <summary>
    /// Reinterprets the signed int as uint, so a stored -1 comes back as 4294967295. dcs does the
    /// same at offset 164.
    /// </summary>
    internal static unsafe uint dcr(CProgramBlock* b)
    {
        return (uint)*(int*)((IntPtr)b + 160);
    }

    internal static unsafe uint dcs(CProgramBlock* b)
    {
        return (uint)*(int*)((IntPtr)b + 164);
    }

    /// <summary>
    /// Turns the ushort at offset 216 into a flag: 0 when it is zero, 1 for any other value.
    /// </summary>
    internal static unsafe int dct(CProgramBlock* b)
    {
        int num;

        if (*(ushort*)((IntPtr)b + 216) == 0)
            num = 0;
        else
            num = 1;

        return num;
    }

    internal static unsafe byte dcu(CProgramBlock* b)
    {
        return *(byte*)((IntPtr)b + 244);
    }

    /// <summary>
    /// Reads the int at offset 336, which dcw writes.
    /// </summary>
    internal static unsafe int dcv(CProgramBlock* b)
    {
        return *(int*)((IntPtr)b + 336);
    }

    /// <summary>
    /// Copies *purchase into offset 336, where dcv reads it back. The caller's int is read once,
    /// and the pointer is not kept.
    /// </summary>
    internal static unsafe void dcw(CProgramBlock* b, int* purchase)
    {
        *(int*)((IntPtr)b + 336) = *purchase;
    }

    internal static unsafe int dcx(CProgramBlock* b)
    {
        return *(int*)((IntPtr)b + 248);
    }

    /// <summary>
    /// Returns the address of the word array embedded at offset 340, not a copy, so changes made
    /// through the result change the block.
    /// </summary>
    internal static unsafe CWordArray* dcy(CProgramBlock* b)
    {
        return (CWordArray*)((IntPtr)b + 340);
    }

    /// <summary>
    /// The block list embeds its object list at offset 4, so this call and BlockListAddBlock both
    /// pass b + 4. That is also why the head and count getters read offsets 8 and 16.
    /// </summary>
    internal static unsafe void dcz(CBlockList* b)
    {
        hjc((CObList*)((IntPtr)b + 4));
    }

    /// <summary>
    /// The count is at offset 16: the embedded list starts at offset 4, and standalone tables keep
    /// their count at offset 12.
    /// </summary>
    internal static unsafe int BlockListGetCount(CBlockList* b)
    {
        return *(int*)((IntPtr)b + 16);
    }

    /// <summary>
    /// Appends *blockNum to the word array embedded at offset 144. It passes the array's current
    /// count, read at 144 + 8, to hkp as the target index, the same pattern CWordArrayAdd follows.
    /// </summary>
    internal static unsafe void ddb(CSecurity* b, ushort* blockNum)
    {
        hkp((CWordArray*)((IntPtr)b + 144), *(int*)((IntPtr)b + 144 + 8), *blockNum);
    }

    /// <summary>
    /// Returns the address of the 4-byte field at offset 164, so the caller can read or overwrite
    /// it in place.
    /// </summary>
    internal static unsafe uint* ddc(CSecurity* b)
    {
        return (uint*)((IntPtr)b + 164);
    }

    /// <summary>
    /// Passes the string embedded at offset 168 to hiv, together with the source name.
    /// </summary>
    internal static unsafe void dde(CSecurity* b, ATL.CStringW* name)
    {
        hiv((ATL.CStringW*)((IntPtr)b + 168), name);
    }

    /// <summary>
    /// Passes the current count to hkp as the index for the new element, then returns that index.
    /// Example: with 3 elements, newElement is passed for index 3 and 3 is returned. The count is
    /// read before the call, so the return is always the count before the append.
    /// </summary>
    internal static unsafe int CWordArrayAdd(CWordArray* b, ushort newElement)
    {
        int num = *(int*)((IntPtr)b + 8);
        hkp(b, num, newElement);
        return num;
    }

    /// <summary>
    /// The entry's name is at offset 4 and its description at offset 8. Both setters pass the
    /// embedded field and the source string to hiv.
    /// </summary>
    internal static unsafe void UserDefsEntrySetName(CUserDefsEntry* b, ATL.CStringW* defName)
    {
        hiv((ATL.CStringW*)((IntPtr)b + 4), defName);
    }

    internal static unsafe void UserDefsEntrySetDescription(CUserDefsEntry* b, ATL.CStringW* description)
    {
        hiv((ATL.CStringW*)((IntPtr)b + 8), description);
    }

    /// <summary>
    /// ddk and ddl read and write the same int at offset 12, with no range check on the written
    /// value.
    /// </summary>
    internal static unsafe int ddk(CUserDefsEntry* b)
    {
        return *(int*)((IntPtr)b + 12);
    }

    internal static unsafe void ddl(CUserDefsEntry* b, int value)
    {
        *(int*)((IntPtr)b + 12) = value;
    }

    /// <summary>
    /// Passes start index 0 and count -1 to hle.
    /// </summary>
    internal static unsafe void CWordArrayRemoveAll(CWordArray* b)
    {
        hle(b, 0, -1);
    }

    /// <summary>
    /// The pointer is stored at offset 360 as a 4-byte value. When that field is zero, the result
    /// is null.
    /// </summary>
    internal static unsafe CAttnInfo* ProgramBlockGetAttnInfo(CProgramBlock* b)
    {
        return (CAttnInfo*)(*(int*)((IntPtr)b + 360));
    }

    /// <summary>
    /// Zeroes all 8 bytes of the time value and sets nothing else.
    /// </summary>
    internal static unsafe ATL.CTime* ConstructCTime(ATL.CTime* b)
    {
        *(long*)b = 0L;
        return b;
    }

    /// <summary>
    /// Sets both parts of the number: the raw 32 bits of *intValue at offset 4 and floatValue at
    /// offset 8. The int is copied as bits, so values above int.MaxValue keep their bit pattern.
    /// </summary>
    internal static unsafe void NumberIOSetValue(CNumberIO* b, uint* intValue, float floatValue)
    {
        *(int*)((IntPtr)b + 4) = *(int*)intValue;
        *(float*)((IntPtr)b + 8) = floatValue;
    }

    /// <summary>
    /// Stores the enum as an int at offset 68, the field that AttnInfoGetEventDataType reads back.
    /// </summary>
    internal static unsafe void AttnInfoSetEventDataType(CAttnInfo* b, EventDataType type)
    {
        *(int*)((IntPtr)b + 68) = (int)type;
    }

    /// <summary>
    /// Writes the value dee returns for *_Keyval into the iterator's first 4 bytes. It returns the
    /// same iterator, so the caller's storage holds the result.
    /// </summary>
    internal static unsafe std.AttnIterator* ddy(std.AttnTree* b, std.AttnIterator* c, ushort* _Keyval)
    {
        *(int*)c = dee(b, _Keyval);
        return c;
    }

    /// <summary>
    /// ded receives c and fills it. This method only forwards the arguments and returns c.
    /// </summary>
    internal static unsafe std.AttnIteratorPair* AttnTreeEqualRange(std.AttnTree* b, std.AttnIteratorPair* c, ushort* _Keyval)
    {
        ded(b, c, _Keyval);
        return c;
    }

    /// <summary>
    /// A tree node keeps its ushort key at offset 12, so the result points into the node itself.
    /// </summary>
    internal static unsafe ushort* AttnTreeNodeKey(std.en._Node* _Pnode)
    {
        return (ushort*)((IntPtr)_Pnode + 12);
    }

    /// <summary>
    /// Compares the two keys as unsigned 16-bit values. The U1 attribute marshals the result as a
    /// one-byte bool. Equal keys return false in both argument orders.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool UShortLessCall(std.AttnKeyCompare* b, ushort* _Left, ushort* _Right)
    {
        return (byte)((uint)*_Left < (uint)*_Right ? 1 : 0) != 0;
    }

    /// <summary>
    /// Entries and pairs share one layout: the ushort key at offset 0 and the 4-byte CAttnInfo
    /// pointer at offset 4. Bytes 2 and 3 are never written. deg and icb fill the same layout in
    /// the same way.
    /// </summary>
    internal static unsafe std.AttnEntry* ConstructAttnEntry(std.AttnEntry* b, ushort* _Val1, CAttnInfo** _Val2)
    {
        *(ushort*)b = *_Val1;
        *(int*)((IntPtr)b + 4) = *(int*)_Val2;
        return b;
    }

    internal static unsafe std.AttnPair* deg(std.AttnPair* b, ushort* _Val1, CAttnInfo** _Val2)
    {
        *(ushort*)b = *_Val1;
        *(int*)((IntPtr)b + 4) = *(int*)_Val2;
        return b;
    }

    /// <summary>
    /// Calls dew on the tree, viewed as an AttnTreeValue, and the entry. It passes dew's result to
    /// dem with the hint position _Where and the output iterator c. c is returned, so the caller
    /// receives whatever dem stored there.
    /// </summary>
    internal static unsafe std.AttnIterator* AttnTreeInsert(std.AttnTree* b, std.AttnIterator* c, std.AttnConstIterator _Where, std.AttnEntry* _Val)
    {
        dem(b, c, _Where, dew((std.AttnTreeValue*)b, _Val));
        return c;
    }

    /// <summary>
    /// The key is the entry's first field, so the entry pointer is also the key pointer.
    /// </summary>
    internal static unsafe ushort* AttnTreeValueKey(std.AttnEntry* _Val)
    {
        return (ushort*)_Val;
    }

    /// <summary>
    /// Returns its argument unchanged. dev, dez, dfc, dfd, dff, dfg, dfj, dfk and dfl are the same
    /// pass-through for their types.
    /// </summary>
    internal static unsafe CAttnInfo** dek(CAttnInfo** _Arg)
    {
        return _Arg;
    }

    /// <summary>
    /// Zeroes the iterator's node pointer, so the iterator refers to no node. cuz does the same for
    /// the unchecked iterator.
    /// </summary>
    internal static unsafe std.AttnConstIterator* cuj(std.AttnConstIterator* b)
    {
        *(int*)b = 0;
        return b;
    }

    /// <summary>
    /// Calls der on the same memory viewed as an unchecked iterator and returns b. deq does the
    /// same for the mutable iterator.
    /// </summary>
    internal static unsafe std.AttnConstIterator* deo(std.AttnConstIterator* b)
    {
        der((std.AttnUncheckedIterator*)b);
        return b;
    }

    internal static unsafe uint AttnTreeMaxSize(std.AttnTree* b)
    {
        // A fixed maximum element count. The same constant is returned by AttnEntryAllocatorMaxSize below.
        return 536870911u;
    }

    internal static unsafe std.AttnIterator* deq(std.AttnIterator* b)
    {
        der((std.AttnUncheckedIterator*)b);
        return b;
    }

    internal static unsafe std.AttnUncheckedIterator* cuz(std.AttnUncheckedIterator* b)
    {
        *(int*)b = 0;
        return b;
    }

    internal static unsafe uint AttnEntryAllocatorMaxSize(std.AttnEntryAllocator* b)
    {
        return 536870911u;
    }

    internal static unsafe std.AttnEntry* dev(std.AttnEntry* _Arg)
    {
        return _Arg;
    }

    /// <summary>
    /// Ignores c entirely and returns b unchanged.
    /// </summary>
    internal static unsafe std.bidirectional_iterator_tag* dex(std.bidirectional_iterator_tag* b, std.AttnConstIterator* c)
    {
        return b;
    }

    internal static unsafe std.AttnConstIterator* dez(std.AttnConstIterator* _Arg)
    {
        return _Arg;
    }

    internal static unsafe std.AttnIterator* dfc(std.AttnIterator* _Arg)
    {
        return _Arg;
    }

    internal static unsafe bool* dfd(bool* _Arg)
    {
        return _Arg;
    }

    /// <summary>
    /// Copies the key and pointer from _Src into _Pdest only when _Pdest is not null; a null
    /// destination skips the copy without error. The flag is set after the copy, so the finally
    /// block calls delete only if the copy throws, and normal completion releases nothing. Pdest
    /// and _Pdest hold the same address, so delete receives it as both arguments.
    /// </summary>
    internal static unsafe void dfe(std.AttnEntryAllocator* _Alval, std.AttnEntry* _Pdest, std.AttnEntry* _Src)
    {
        std.AttnEntry* Pdest = _Pdest;
        bool flag = false;

        try
        {
            if (_Pdest != null)
            {
                *(ushort*)_Pdest = *(ushort*)_Src;
                *(int*)((IntPtr)_Pdest + 4) = *(int*)((IntPtr)_Src + 4);
            }

            flag = true;
        }
        finally
        {
            if (!flag)
                delete((void*)Pdest, (void*)_Pdest);
        }
    }

    internal static unsafe std.AttnIterator* dff(std.AttnIterator* _Arg)
    {
        return _Arg;
    }

    internal static unsafe bool* dfg(bool* _Arg)
    {
        return _Arg;
    }

    /// <summary>
    /// Performs the same guarded copy as dfe. A null _Ptr skips the copy, and delete runs only when
    /// the copy throws.
    /// </summary>
    internal static unsafe void AttnEntryAllocatorConstruct(std.AttnEntryAllocator* b, std.AttnEntry* _Ptr, std.AttnEntry* _Val)
    {
        std.AttnEntry* Ptr = _Ptr;
        bool flag = false;

        try
        {
            if (_Ptr != null)
            {
                *(ushort*)_Ptr = *(ushort*)_Val;
                *(int*)((IntPtr)_Ptr + 4) = *(int*)((IntPtr)_Val + 4);
            }

            flag = true;
        }
        finally
        {
            if (!flag)
                delete((void*)Ptr, (void*)_Ptr);
        }
    }

    /// <summary>
    /// Copies both fields from _Right and returns b, so assignments can be chained. Copying an
    /// entry onto itself leaves it unchanged.
    /// </summary>
    internal static unsafe std.AttnEntry* AssignAttnEntry(std.AttnEntry* b, std.AttnEntry* _Right)
    {
        *(ushort*)b = *(ushort*)_Right;
        *(int*)((IntPtr)b + 4) = *(int*)((IntPtr)_Right + 4);
        return b;
    }

    internal static unsafe std.AttnPair* icb(std.AttnPair* b, ushort* _Val1, CAttnInfo** _Val2)
    {
        *(ushort*)b = *_Val1;
        *(int*)((IntPtr)b + 4) = *(int*)_Val2;
        return b;
    }

    internal static unsafe ushort* dfj(ushort* _Arg)
    {
        return _Arg;
    }

    internal static unsafe CAttnInfo** dfk(CAttnInfo** _Arg)
    {
        return _Arg;
    }

    internal static unsafe ushort* dfl(ushort* _Arg)
    {
        return _Arg;
    }

    /// <summary>
    /// Returns the first 8 bytes of the date value as a double, with no conversion.
    /// </summary>
    internal static unsafe double dfm(ATL.COleDateTime* b)
    {
        return *(double*)b;
    }

    /// <summary>
    /// Passes the raw 32-bit field at offset 4 to the uint overload of WordBitsAsFloat. The float
    /// at offset 8 is not read.
    /// </summary>
    internal static unsafe float WordBitsAsFloat(CNumberIO* b)
    {
        return WordBitsAsFloat((uint)*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Reads the ushort at offset 4, the same field that
    /// ApplicationConfigurationTableFindConfiguration compares and BlockInputConfigurationAddRecord
    /// sets.
    /// </summary>
    internal static unsafe ushort BlockInputConfigurationGetBlockNum(CBlockInputConfiguration* b)
    {
        return *(ushort*)((IntPtr)b + 4);
    }

    /// <summary>
    /// The head node pointer is stored at offset 4 of the table. A null result means the table is
    /// empty.
    /// </summary>
    internal static unsafe __POSITION* ApplicationConfigurationTableGetHeadPosition(CApplicationConfigurationTable* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Reads the node at *pos and throws through AfxThrowInvalidArgException when it is null. It
    /// then moves *pos to the node's first field, the next node (null after the last one), and
    /// returns the element pointer stored at offset 8 of the node. Calling it again after *pos has
    /// become null throws.
    /// </summary>
    internal static unsafe CBlockInputConfiguration* ApplicationConfigurationTableGetNext(CApplicationConfigurationTable* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CBlockInputConfiguration*)(*(int*)((IntPtr)p + 8));
    }

    /// <summary>
    /// Scans from the head and returns the first configuration whose ushort at offset 4 equals
    /// blockNum. The position moves on before the element is read, as in GetNext; the loop
    /// condition replaces GetNext's null check. Returns null for an empty table or when no block
    /// number matches.
    /// </summary>
    internal static unsafe CBlockInputConfiguration* ApplicationConfigurationTableFindConfiguration(CApplicationConfigurationTable* b, ushort blockNum)
    {
        __POSITION* pos = (__POSITION*)(*(int*)((IntPtr)b + 4));

        while (pos != null)
        {
            CObList.CNode* p = (CObList.CNode*)pos;
            pos = (__POSITION*)(*(int*)pos);
            CBlockInputConfiguration* configuration = (CBlockInputConfiguration*)(*(int*)((IntPtr)p + 8));

            if (blockNum == *(ushort*)((IntPtr)configuration + 4))
                return configuration;
        }

        return null;
    }

    /// <summary>
    /// The first record sets the configuration's block number. While the int at offset 20 is zero,
    /// the record's ushort at offset 8 is copied into offset 4. The return is 1 when the record's
    /// block number equals the stored one and 0 otherwise, but hjb appends the record in both
    /// cases. Example: on an empty configuration, a record for block 7 stores 7 and returns 1. A
    /// later record for block 9 returns 0 and is still added.
    /// </summary>
    internal static unsafe int BlockInputConfigurationAddRecord(CBlockInputConfiguration* b, CBlockInputRecord* inputRecord)
    {
        if (*(int*)((IntPtr)b + 20) == 0)
            *(ushort*)((IntPtr)b + 4) = *(ushort*)((IntPtr)inputRecord + 8);

        int num = *(ushort*)((IntPtr)b + 4) == *(ushort*)((IntPtr)inputRecord + 8) ? 1 : 0;
        hjb((CObList*)((IntPtr)b + 8), (CObject*)inputRecord);
        return num;
    }

    /// <summary>
    /// Advances through the list with the same throw-on-null step as the table GetNext methods,
    /// then unpacks the record into the out parameters. It takes the input number from offset 10,
    /// the block number from 12 and the configuration address from 4, and copies the initials
    /// through hiv. The number is copied as two fields, the raw int and the float at record offsets
    /// 20 and 24, into offsets 4 and 8 of outputNum. Nothing else in outputNum changes.
    /// </summary>
    internal static unsafe void BlockInputConfigurationGetNextRecord(CBlockInputConfiguration* b, __POSITION** pos, ushort* inputNum, ushort* blockNum, CNumberIO* outputNum, uint* configurationAddress, ATL.CStringW* initials)
    {
        CObList.CNode* node = (CObList.CNode*)(*(int*)pos);
        CBlockInputRecord* record;

        if (node == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)node;
        record = (CBlockInputRecord*)(*(int*)((IntPtr)node + 8));
        *inputNum = *(ushort*)((IntPtr)record + 10);
        *blockNum = *(ushort*)((IntPtr)record + 12);
        *(int*)((IntPtr)outputNum + 4) = *(int*)((IntPtr)record + 16 + 4);
        *(float*)((IntPtr)outputNum + 8) = *(float*)((IntPtr)record + 16 + 8);
        *(int*)configurationAddress = *(int*)((IntPtr)record + 4);
        hiv(initials, (ATL.CStringW*)((IntPtr)record + 28));
    }

    /// <summary>
    /// Returns 1 only when all 14 bytes at indexes 0 to 13 read as 255. The first byte that differs
    /// returns 0 at once. b is not used.
    /// </summary>
    internal static unsafe int dgb(CBlockInputRecord* b, CDeviceData* dataPtr)
    {
        int num = 0;

        do
        {
            if (DeviceDataReadByte(dataPtr, num) != byte.MaxValue)
                return 0;

            ++num;
        }
        while (num < 14);

        return 1;
    }

    /// <summary>
    /// Passes the name string at offset 4 to hje. The address fields at offsets 8 and 12 are not
    /// touched.
    /// </summary>
    internal static unsafe void AddressListEntryDestroy(CAddressListEntry* b)
    {
        hje((ATL.CStringW*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Scans the whole list without stopping, so when several entries share the name, the last
    /// match sets the result. An entry matches when hjq returns 0 for its name at offset 4 and the
    /// text from hiw. A nonzero getStart selects the start address at offset 8, and zero selects
    /// the end address at offset 12. With no match or an empty list, the result stays
    /// uint.MaxValue.
    /// </summary>
    internal static unsafe uint AddressListGetAddress(CAddressList* b, ATL.CStringW* name, int getStart)
    {
        uint address = uint.MaxValue;
        __POSITION* pos = (__POSITION*)(*(int*)((IntPtr)b + 4));

        while (pos != null)
        {
            CObList.CNode* p = (CObList.CNode*)pos;
            pos = (__POSITION*)(*(int*)pos);
            CAddressListEntry* entry = (CAddressListEntry*)(*(int*)((IntPtr)p + 8));

            if ((byte)(hjq((ATL.CStringW*)((IntPtr)entry + 4), hiw((ATL.CSimpleStringW*)name)) == 0 ? 1 : 0) != 0)
            {
                if (getStart != 0)
                    address = (uint)*(int*)((IntPtr)entry + 8);
                else
                    address = (uint)*(int*)((IntPtr)entry + 12);
            }
        }

        return address;
    }

    /// <summary>
    /// Stops at the first matching entry, writes its start address (offset 8) and end address
    /// (offset 12), and returns 1. Without a match, both outputs are set to uint.MaxValue and 0 is
    /// returned, so callers can test either the return value or the outputs.
    /// </summary>
    internal static unsafe int AddressListGetAddress(CAddressList* b, ATL.CStringW* name, uint* startAddress, uint* endAddress)
    {
        __POSITION* pos = (__POSITION*)(*(int*)((IntPtr)b + 4));

        while (pos != null)
        {
            CObList.CNode* p = (CObList.CNode*)pos;
            pos = (__POSITION*)(*(int*)pos);
            CAddressListEntry* entry = (CAddressListEntry*)(*(int*)((IntPtr)p + 8));

            if ((byte)(hjq((ATL.CStringW*)((IntPtr)entry + 4), hiw((ATL.CSimpleStringW*)name)) == 0 ? 1 : 0) != 0)
            {
                *(int*)startAddress = *(int*)((IntPtr)entry + 8);
                *(int*)endAddress = *(int*)((IntPtr)entry + 12);
                return 1;
            }
        }

        *startAddress = uint.MaxValue;
        *endAddress = uint.MaxValue;
        return 0;
    }

    /// <summary>
    /// With setStartAddress equal to zero, only the first matching entry gets *address as its end
    /// address, and the method returns. With a nonzero flag there is no return, so every entry with
    /// that name gets *address as its start address. When nothing matches, the list is unchanged.
    /// </summary>
    internal static unsafe void AddressListSetAddress(CAddressList* b, ATL.CStringW* name, uint* address, int setStartAddress)
    {
        __POSITION* pos = (__POSITION*)(*(int*)((IntPtr)b + 4));

        while (pos != null)
        {
            CObList.CNode* p = (CObList.CNode*)pos;
            pos = (__POSITION*)(*(int*)pos);
            CAddressListEntry* entry = (CAddressListEntry*)(*(int*)((IntPtr)p + 8));

            if ((byte)(hjq((ATL.CStringW*)((IntPtr)entry + 4), hiw((ATL.CSimpleStringW*)name)) == 0 ? 1 : 0) != 0)
            {
                if (setStartAddress == 0)
                {
                    *(int*)((IntPtr)entry + 12) = *(int*)address;
                    return;
                }

                *(int*)((IntPtr)entry + 8) = *(int*)address;
            }
        }
    }

    /// <summary>
    /// Passes the list and index to hkd. A null position gives null; otherwise the element pointer
    /// at offset 8 of that node is returned.
    /// </summary>
    internal static unsafe CAddressListEntry* AddressListGetAt(CAddressList* b, int index)
    {
        __POSITION* pos = hkd((CObList*)b, index);

        if (pos != null)
            return (CAddressListEntry*)(*(int*)((IntPtr)pos + 8));

        return null;
    }

    internal static unsafe void dgj(CAddressList* b)
    {
        hjc((CObList*)b);
    }

    /// <summary>
    /// Returns 1 without reading count or writing *previousCount, so that out value keeps whatever
    /// the caller stored there.
    /// </summary>
    internal static unsafe int CSyncObjectUnlock(CSyncObject* b, int count, int* previousCount)
    {
        return 1;
    }

    /// <summary>
    /// Initializes the critical section embedded at offset 8 with a spin count of 0, and returns 0
    /// on success. On failure, a GetLastError code that is zero or negative as an int is returned
    /// as it is. Any other code keeps its low 16 bits combined with 2147942400, the
    /// HRESULT_FROM_WIN32 pattern. Example: error 5 becomes 2147942405, which is returned as a
    /// negative int.
    /// </summary>
    internal static unsafe int CCriticalSectionInit(CCriticalSection* b)
    {
        if (InitializeCriticalSectionAndSpinCount((_RTL_CRITICAL_SECTION*)((IntPtr)b + 8), 0u) == 0)
        {
            uint num = GetLastError();
            uint result;

            if ((int)num <= 0)
                result = num;
            else
                result = num & 65535u | 2147942400u;

            return (int)result;
        }

        return 0;
    }

    /// <summary>
    /// dwTimeout is ignored: EnterCriticalSection waits until this thread owns the section, and the
    /// method always reports 1.
    /// </summary>
    internal static unsafe int CCriticalSectionLock(CCriticalSection* b, uint dwTimeout)
    {
        EnterCriticalSection((_RTL_CRITICAL_SECTION*)((IntPtr)b + 8));
        return 1;
    }

    /// <summary>
    /// Leaves the section at offset 8 and reports 1. The calling thread must have entered it
    /// through CCriticalSectionLock.
    /// </summary>
    internal static unsafe int CCriticalSectionUnlock(CCriticalSection* b)
    {
        LeaveCriticalSection((_RTL_CRITICAL_SECTION*)((IntPtr)b + 8));
        return 1;
    }

    /// <summary>
    /// Maps each of the three listed types to a fixed string ID. Any other value falls through the
    /// switch and returns 0.
    /// </summary>
    internal static uint GetConfigurationStringID(ConfigurationTypeLegacy type)
    {
        uint num = 0;

        switch (type)
        {
            case ConfigurationTypeLegacy.Normal:
                num = 156U;
                break;
            case ConfigurationTypeLegacy.Error:
                num = 155U;
                break;
            case ConfigurationTypeLegacy.Alarms:
                num = 157U;
                break;
        }

        return num;
    }

    /// <summary>
    /// Tests only byte 0: returns 0 when it is zero and 1 otherwise.
    /// </summary>
    internal static unsafe int dgr(CDeviceData* dataPtr)
    {
        int num;

        if (DeviceDataReadByte(dataPtr, 0) == 0)
            num = 0;
        else
            num = 1;

        return num;
    }

    /// <summary>
    /// Sets up the list base by passing 10 to hke and returns b. The other table constructors make
    /// the same call.
    /// </summary>
    internal static unsafe CAddressList* ConstructAddressList(CAddressList* b)
    {
        hke((CObList*)b, 10);
        return b;
    }

    /// <summary>
    /// Appends the entry pointer to the list through hjb.
    /// </summary>
    internal static unsafe void AddressListAddEntry(CAddressList* b, CAddressListEntry* entry)
    {
        hjb((CObList*)b, (CObject*)entry);
    }

    internal static unsafe __POSITION* AddressListGetHeadPosition(CAddressList* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Same throw-on-null advance step as ApplicationConfigurationTableGetNext, returning the entry
    /// pointer stored at offset 8 of the node.
    /// </summary>
    internal static unsafe CAddressListEntry* AddressListGetNext(CAddressList* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CAddressListEntry*)(*(int*)((IntPtr)p + 8));
    }

    /// <summary>
    /// Returns 0 only when every field has its default value: hjn is true for the string at offset
    /// 12, the int at 8 is 0, the float at 4 is exactly 1 and the byte at 16 is 0. Any single
    /// difference returns 1; for example, a float of 2.5 at offset 4 gives 1. The float comparison
    /// is exact, so 0.9999999 does not count as 1.
    /// </summary>
    internal static unsafe int EngineerUnitsIsNotDefault(CEngineerUnits* b)
    {
        return hjn((ATL.CSimpleStringW*)((IntPtr)b + 12)) && *(int*)((IntPtr)b + 8) == 0 && (*(float*)((IntPtr)b + 4) == 1f && *(byte*)((IntPtr)b + 16) == 0) ? 0 : 1;
    }

    /// <summary>
    /// Clears the context field by field: the ints at 4, 12, 24 and 28, the float at 16, and the
    /// string at 20 through hji. The int at offset 8 is left as it was.
    /// </summary>
    internal static unsafe void IOContextReset(CProgramBlockIOContext* b)
    {
        *(int*)((IntPtr)b + 4) = 0;
        *(int*)((IntPtr)b + 12) = 0;
        *(float*)((IntPtr)b + 16) = 0.0f;
        hji((ATL.CSimpleStringW*)((IntPtr)b + 20));
        *(int*)((IntPtr)b + 24) = 0;
        *(int*)((IntPtr)b + 28) = 0;
    }

    /// <summary>
    /// The body is empty, so calling it changes nothing. dji is likewise empty.
    /// </summary>
    internal static unsafe void dhb(CInsertedConnectionPoint* b)
    {
    }

    internal static unsafe void dhc(CProgramBlockInput* b, int value)
    {
        *(int*)((IntPtr)b + 460) = value;
    }

    internal static unsafe ATL.CStringW* dhe(CAssignmentInfo* b)
    {
        return (ATL.CStringW*)((IntPtr)b + 12);
    }

    /// <summary>
    /// Reads the int at offset 32 as it is stored.
    /// </summary>
    internal static unsafe int dhk(CAttnInfo* b)
    {
        return *(int*)((IntPtr)b + 32);
    }

    /// <summary>
    /// The visited field at offset 64 is a plain int. AttnInfoSetVisited stores any value given,
    /// not only 0 or 1.
    /// </summary>
    internal static unsafe int AttnInfoGetVisited(CAttnInfo* b)
    {
        return *(int*)((IntPtr)b + 64);
    }

    internal static unsafe void AttnInfoSetVisited(CAttnInfo* b, int visited)
    {
        *(int*)((IntPtr)b + 64) = visited;
    }

    internal static unsafe EventDataType AttnInfoGetEventDataType(CAttnInfo* b)
    {
        return (EventDataType)*(int*)((IntPtr)b + 68);
    }

    internal static unsafe void ProgramBlockSetBlockID(CProgramBlock* b, int blockID)
    {
        *(int*)((IntPtr)b + 240) = blockID;
    }

    /// <summary>
    /// Multiplies the value of erv(b, 0) by 14, the same byte count that dgb scans. Example: 3
    /// gives 42. There is no overflow check.
    /// </summary>
    internal static unsafe int dhp(CProgramBlock* b)
    {
        return erv(b, 0) * 14;
    }

    /// <summary>
    /// Appends the block pointer to the list embedded at offset 4, the same list that dcz passes to
    /// hjc.
    /// </summary>
    internal static unsafe void BlockListAddBlock(CBlockList* b, CProgramBlock* block)
    {
        hjb((CObList*)((IntPtr)b + 4), (CObject*)block);
    }

    /// <summary>
    /// The head is at offset 8 because the embedded list starts at offset 4.
    /// </summary>
    internal static unsafe __POSITION* BlockListGetHeadPosition(CBlockList* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 8));
    }

    /// <summary>
    /// Same throw-on-null advance step as the table GetNext methods, returning the block pointer at
    /// offset 8 of the node.
    /// </summary>
    internal static unsafe CProgramBlock* BlockListGetNext(CBlockList* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CProgramBlock*)(*(int*)((IntPtr)p + 8));
    }

    /// <summary>
    /// Returns 0 only when bytes 0 and 1 are both zero. A nonzero byte 0 returns 1 without reading
    /// byte 1. dje performs the same test.
    /// </summary>
    internal static unsafe int dht(CDeviceData* dataPtr)
    {
        int num;

        if (DeviceDataReadByte(dataPtr, 0) == 0 && DeviceDataReadByte(dataPtr, 1) == 0)
            num = 0;
        else
            num = 1;

        return num;
    }

    /// <summary>
    /// dhu and dhv read the ushorts at offsets 4 and 6.
    /// </summary>
    internal static unsafe ushort dhu(CExecutionStrategy* b)
    {
        return *(ushort*)((IntPtr)b + 4);
    }

    internal static unsafe ushort dhv(CExecutionStrategy* b)
    {
        return *(ushort*)((IntPtr)b + 6);
    }

    /// <summary>
    /// Returns the address of the string embedded at offset 8, so edits made through it change the
    /// strategy.
    /// </summary>
    internal static unsafe ATL.CStringW* dhw(CExecutionStrategy* b)
    {
        return (ATL.CStringW*)((IntPtr)b + 8);
    }

    /// <summary>
    /// Same list setup as ConstructAddressList: passes 10 to hke and returns b.
    /// </summary>
    internal static unsafe CExecutionStrategyTable* ConstructExecutionStrategyTable(CExecutionStrategyTable* b)
    {
        hke((CObList*)b, 10);
        return b;
    }

    internal static unsafe void ExecutionStrategyTableAddStrategy(CExecutionStrategyTable* b, CExecutionStrategy* strategy)
    {
        hjb((CObList*)b, (CObject*)strategy);
    }

    internal static unsafe __POSITION* ExecutionStrategyTableGetHeadPosition(CExecutionStrategyTable* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Same throw-on-null advance step, returning the strategy pointer at offset 8 of the node.
    /// </summary>
    internal static unsafe CExecutionStrategy* ExecutionStrategyTableGetNext(CExecutionStrategyTable* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CExecutionStrategy*)(*(int*)((IntPtr)p + 8));
    }

    /// <summary>
    /// Reads the count at offset 12, the standard count offset for lists that start at offset 0.
    /// </summary>
    internal static unsafe int ExecutionStrategyTableGetCount(CExecutionStrategyTable* b)
    {
        return *(int*)((IntPtr)b + 12);
    }

    /// <summary>
    /// dic, did and die read the ushorts at offsets 4, 12 and 14, dif reads the int at 8, and dig
    /// reads the int at 16 as uint.
    /// </summary>
    internal static unsafe ushort dic(CBlockPos* b)
    {
        return *(ushort*)((IntPtr)b + 4);
    }

    internal static unsafe ushort did(CBlockPos* b)
    {
        return *(ushort*)((IntPtr)b + 12);
    }

    internal static unsafe ushort die(CBlockPos* b)
    {
        return *(ushort*)((IntPtr)b + 14);
    }

    internal static unsafe int dif(CBlockPos* b)
    {
        return *(int*)((IntPtr)b + 8);
    }

    internal static unsafe uint dig(CBlockPos* b)
    {
        return (uint)*(int*)((IntPtr)b + 16);
    }

    internal static unsafe CBlockPosTable* ConstructBlockPosTable(CBlockPosTable* b)
    {
        hke((CObList*)b, 10);
        return b;
    }

    internal static unsafe void BlockPosTableAddBlockPos(CBlockPosTable* b, CBlockPos* blockPos)
    {
        hjb((CObList*)b, (CObject*)blockPos);
    }

    internal static unsafe __POSITION* BlockPosTableGetHeadPosition(CBlockPosTable* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Same throw-on-null advance step, returning the position pointer at offset 8 of the node.
    /// </summary>
    internal static unsafe CBlockPos* BlockPosTableGetNext(CBlockPosTable* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CBlockPos*)(*(int*)((IntPtr)p + 8));
    }

    /// <summary>
    /// dil and dim read the adjacent ushorts at offsets 8 and 10.
    /// </summary>
    internal static unsafe ushort dil(CBlockInputConnection* b)
    {
        return *(ushort*)((IntPtr)b + 8);
    }

    internal static unsafe ushort dim(CBlockInputConnection* b)
    {
        return *(ushort*)((IntPtr)b + 10);
    }

    internal static unsafe int din(CBlockInputConnection* b)
    {
        return *(int*)((IntPtr)b + 76);
    }

    /// <summary>
    /// dio reinterprets the int at offset 12 as uint, while dir reads offset 24 directly as uint.
    /// Both return the stored bit pattern unchanged.
    /// </summary>
    internal static unsafe uint dio(CBlockInputConnection* b)
    {
        return (uint)*(int*)((IntPtr)b + 12);
    }

    internal static unsafe float diq(CBlockInputConnection* b)
    {
        return *(float*)((IntPtr)b + 20);
    }

    internal static unsafe uint dir(CBlockInputConnection* b)
    {
        return *(uint*)((IntPtr)b + 24);
    }

    internal static unsafe byte dis(CBlockInputConnection* b)
    {
        return *(byte*)((IntPtr)b + 28);
    }

    internal static unsafe int dit(CBlockInputConnection* b)
    {
        return *(int*)((IntPtr)b + 80);
    }

    /// <summary>
    /// Returns the address of the word array embedded at offset 32, not a copy.
    /// </summary>
    internal static unsafe CWordArray* diu(CBlockInputConnection* b)
    {
        return (CWordArray*)((IntPtr)b + 32);
    }

    /// <summary>
    /// Returns the address of the dword array embedded at offset 52. It can be passed on to dby,
    /// dbz or CDWordArrayGetSize.
    /// </summary>
    internal static unsafe CDWordArray* div(CBlockInputConnection* b)
    {
        return (CDWordArray*)((IntPtr)b + 52);
    }

    internal static unsafe int diw(CBlockInputConnection* b)
    {
        return *(int*)((IntPtr)b + 72);
    }

    internal static unsafe int dix(CBlockInputConnection* b)
    {
        return *(int*)((IntPtr)b + 4);
    }

    internal static unsafe int diy(CBlockInputConnection* b)
    {
        return *(int*)((IntPtr)b + 84);
    }

    internal static unsafe CBlockInputConnectionTable* ConstructBlockInputConnectionTable(CBlockInputConnectionTable* b)
    {
        hke((CObList*)b, 10);
        return b;
    }

    internal static unsafe void BlockInputConnectionTableAddConnection(CBlockInputConnectionTable* b, CBlockInputConnection* connect)
    {
        hjb((CObList*)b, (CObject*)connect);
    }

    internal static unsafe __POSITION* BlockInputConnectionTableGetHeadPosition(CBlockInputConnectionTable* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Same throw-on-null advance step, returning the connection pointer at offset 8 of the node.
    /// </summary>
    internal static unsafe CBlockInputConnection* BlockInputConnectionTableGetNext(CBlockInputConnectionTable* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CBlockInputConnection*)(*(int*)((IntPtr)p + 8));
    }

    internal static unsafe int dje(CDeviceData* dataPtr)
    {
        int num;

        if (DeviceDataReadByte(dataPtr, 0) == 0 && DeviceDataReadByte(dataPtr, 1) == 0)
            num = 0;
        else
            num = 1;

        return num;
    }

    /// <summary>
    /// djf reads the int at offset 8 as uint, and djg reads the ushort at offset 4.
    /// </summary>
    internal static unsafe uint djf(CBlockIndexTableEntry* b)
    {
        return (uint)*(int*)((IntPtr)b + 8);
    }

    internal static unsafe ushort djg(CBlockIndexTableEntry* b)
    {
        return *(ushort*)((IntPtr)b + 4);
    }

    internal static unsafe void dji(CBlockIndexTableEntry* b)
    {
    }

    internal static unsafe CBlockIndexTable* ConstructBlockIndexTable(CBlockIndexTable* b)
    {
        hke((CObList*)b, 10);
        return b;
    }

    internal static unsafe void BlockIndexTableAddEntry(CBlockIndexTable* b, CBlockIndexTableEntry* entry)
    {
        hjb((CObList*)b, (CObject*)entry);
    }

    internal static unsafe __POSITION* BlockIndexTableGetHeadPosition(CBlockIndexTable* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Same throw-on-null advance step, returning the entry pointer at offset 8 of the node.
    /// </summary>
    internal static unsafe CBlockIndexTableEntry* BlockIndexTableGetNext(CBlockIndexTable* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CBlockIndexTableEntry*)(*(int*)((IntPtr)p + 8));
    }

    internal static unsafe int BlockIndexTableGetCount(CBlockIndexTable* b)
    {
        return *(int*)((IntPtr)b + 12);
    }

    /// <summary>
    /// djo reads the ushort at 4, djp returns the address of the string embedded at 8, djq reads
    /// the int at 12 as uint, and djr reads the ushort at 16.
    /// </summary>
    internal static unsafe ushort djo(CUserAreaBlockInfo* b)
    {
        return *(ushort*)((IntPtr)b + 4);
    }

    internal static unsafe ATL.CStringW* djp(CUserAreaBlockInfo* b)
    {
        return (ATL.CStringW*)((IntPtr)b + 8);
    }

    internal static unsafe uint djq(CUserAreaBlockInfo* b)
    {
        return (uint)*(int*)((IntPtr)b + 12);
    }

    internal static unsafe ushort djr(CUserAreaBlockInfo* b)
    {
        return *(ushort*)((IntPtr)b + 16);
    }

    internal static unsafe CUserAreaBlockInfoTable* ConstructUserAreaBlockInfoTable(CUserAreaBlockInfoTable* b)
    {
        hke((CObList*)b, 10);
        return b;
    }

    internal static unsafe void UserAreaBlockInfoTableAddBlockInfo(CUserAreaBlockInfoTable* b, CUserAreaBlockInfo* blockInfo)
    {
        hjb((CObList*)b, (CObject*)blockInfo);
    }

    internal static unsafe __POSITION* UserAreaBlockInfoTableGetHeadPosition(CUserAreaBlockInfoTable* b)
    {
        return (__POSITION*)(*(int*)((IntPtr)b + 4));
    }

    /// <summary>
    /// Same throw-on-null advance step, returning the block info pointer at offset 8 of the node.
    /// </summary>
    internal static unsafe CUserAreaBlockInfo* UserAreaBlockInfoTableGetNext(CUserAreaBlockInfoTable* b, __POSITION** pos)
    {
        CObList.CNode* p = (CObList.CNode*)(*(int*)pos);

        if (p == null)
            AfxThrowInvalidArgException();

        *(int*)pos = *(int*)p;
        return (CUserAreaBlockInfo*)(*(int*)((IntPtr)p + 8));
    }

    /// <summary>
    /// djw reads the ushort at offset 4, and djx reads the single byte at offset 6 that follows it.
    /// </summary>
    internal static unsafe ushort djw(CUserAreaInputInfo* b)
    {
        return *(ushort*)((IntPtr)b + 4);
    }

    internal static unsafe byte djx(CUserAreaInputInfo* b)
    {
        return *(byte*)((IntPtr)b + 6);
    }
}
