internal partial class Module1 {
    /// <summary>
    /// Copies five fields from another IO context into this one, at byte offsets 4, 12, 16, 24 and
    /// 28, and returns the destination so calls can chain. The first four bytes and the words at
    /// offsets 8 and 20 keep their old values in the destination. Offset 4 is the block pointer
    /// that ProgramBlockIOContextBlock reads, so after the copy both contexts point to the same
    /// block, and the block itself is not duplicated.
    /// </summary>
    internal static unsafe CProgramBlockIOContext* CopyProgramBlockIOContext(CProgramBlockIOContext* context, CProgramBlockIOContext* other) {
        *(int*)((byte*)context + 4) = *(int*)((byte*)other + 4);
        *(int*)((byte*)context + 12) = *(int*)((byte*)other + 12);
        *(float*)((byte*)context + 16) = *(float*)((byte*)other + 16);
        *(int*)((byte*)context + 24) = *(int*)((byte*)other + 24);
        *(int*)((byte*)context + 28) = *(int*)((byte*)other + 28);
        return context;
    }

    /// <summary>
    /// Returns 1 when the command byte is at or below the access level byte at offset 60 of the
    /// security object, and 0 when it is higher. For example, with a level of 3, a command byte of
    /// 3 is allowed and 4 is refused. SecurityAccessLevel reads the same byte, so the two always
    /// agree.
    /// </summary>
    internal static unsafe int SecurityAllows(CSecurity* security, byte* cmd) {
        if (*cmd > *((byte*)security + 60)) {
            return 0;
        }
        return 1;
    }

    /// <summary>
    /// The four FlashSaveInfo accessors return the addresses of strings embedded in the object at
    /// offsets 4, 24, 28 and 32, not copies. Assigning through a result therefore changes the
    /// object itself.
    /// </summary>
    internal static unsafe ATL.CString* FlashSaveInfoFirstString(CFlashSaveInfo* info) {
        return (ATL.CString*)((byte*)info + 4);
    }

    internal static unsafe ATL.CString* FlashSaveInfoSecondString(CFlashSaveInfo* info) {
        return (ATL.CString*)((byte*)info + 24);
    }

    internal static unsafe ATL.CString* FlashSaveInfoThirdString(CFlashSaveInfo* info) {
        return (ATL.CString*)((byte*)info + 28);
    }

    internal static unsafe ATL.CString* FlashSaveInfoFourthString(CFlashSaveInfo* info) {
        return (ATL.CString*)((byte*)info + 32);
    }

    /// <summary>
    /// Returns the address of the address list embedded at offset 520 of the document, so the list
    /// lives inside the document and shares its lifetime.
    /// </summary>
    internal static unsafe CAddressList* DocAddressList(CFCAdminDoc* doc) {
        return (CAddressList*)((byte*)doc + 520);
    }

    /// <summary>
    /// Like DocAddressList, this gives an address inside the document (offset 292) rather than
    /// reading a stored pointer. The result is what SecurityAllows and SecurityAccessLevel take.
    /// </summary>
    internal static unsafe CSecurity* DocSecurity(CFCAdminDoc* doc) {
        return (CSecurity*)((byte*)doc + 292);
    }

    internal static unsafe int DrawViewInt324(CDrawView* view) {
        return *(int*)((byte*)view + 324);
    }

    /// <summary>
    /// The scale is a float at offset 328. SetDrawViewScale writes the same slot, so a value set
    /// there is what this returns next.
    /// </summary>
    internal static unsafe float DrawViewScale(CDrawView* view) {
        return *(float*)((byte*)view + 328);
    }

    internal static unsafe void SetDrawViewScale(CDrawView* view, float value) {
        *(float*)((byte*)view + 328) = value;
    }

    internal static unsafe int DrawViewInt404(CDrawView* view) {
        return *(int*)((byte*)view + 404);
    }

    internal static unsafe int DrawViewInt200(CDrawView* view) {
        return *(int*)((byte*)view + 200);
    }

    /// <summary>
    /// The int at offset 416 is cast straight to the enum with no range check, so an unlisted value
    /// comes back as an unnamed enum value.
    /// </summary>
    internal static unsafe ViewUserDscMode DrawViewUserDscMode(CDrawView* view) {
        return (ViewUserDscMode)(*(int*)((byte*)view + 416));
    }

    /// <summary>
    /// Reads the application pointer stored 4 bytes into the current module state, so the result
    /// depends on which state AfxGetModuleState returns at the time of the call.
    /// </summary>
    internal static unsafe CWinApp* AfxGetApp() {
        return *(CWinApp**)((byte*)AfxGetModuleState() + 4);
    }

    /// <summary>
    /// The status is the int at offset 8, the same field OleDateTimeGetAsSystemTime tests before
    /// converting.
    /// </summary>
    internal static unsafe ATL.COleDateTime.DateTimeStatus OleDateTimeStatus(ATL.COleDateTime* date) {
        return (ATL.COleDateTime.DateTimeStatus)(*(int*)((byte*)date + 8));
    }

    internal static unsafe uint TimeMSecValue(CTimeMSec* time) {
        return *(uint*)((byte*)time + 12);
    }

    internal static unsafe ushort AlarmNumber(CAlarm* alarm) {
        return *(ushort*)((byte*)alarm + 44);
    }

    internal static unsafe uint AlarmUInt80(CAlarm* alarm) {
        return *(uint*)((byte*)alarm + 80);
    }

    internal static unsafe uint AlarmUInt84(CAlarm* alarm) {
        return *(uint*)((byte*)alarm + 84);
    }

    internal static unsafe ushort AlarmUShort104(CAlarm* alarm) {
        return *(ushort*)((byte*)alarm + 104);
    }

    /// <summary>
    /// Reads the element count at offset 12 of the alarm list. ConfigListCount and
    /// StringListGetCount read their counts at the same offset of their own types.
    /// </summary>
    internal static unsafe int AlarmListCount(CAlarmList* list) {
        return *(int*)((byte*)list + 12);
    }

    /// <summary>
    /// Unlike DocAddressList, this reads a pointer stored at offset 732 of the document. The list
    /// is therefore a separate object, and the result is whatever pointer the document holds there.
    /// </summary>
    internal static unsafe CAlarmList* DocAlarmList(CFCAdminDoc* doc) {
        return *(CAlarmList**)((byte*)doc + 732);
    }

    /// <summary>
    /// Reads a pointer stored at offset 1360 rather than an embedded array. StringArrayElementAt
    /// and StringArrayGetSize can then be used on the result.
    /// </summary>
    internal static unsafe CStringArray* DocStringArray(CFCAdminDoc* doc) {
        return *(CStringArray**)((byte*)doc + 1360);
    }

    /// <summary>
    /// Destroys the string at the start of the address entry by treating the entry's first bytes as
    /// a CString. Nothing else in the entry is released here.
    /// </summary>
    internal static unsafe void DestroyAddressEntry(TOTAddressEntry* entry) {
        DestroyString((ATL.CString*)entry);
    }

    /// <summary>
    /// Converts only when the status int at offset 8 is zero and VariantTimeToSystemTime succeeds
    /// (returns nonzero) on the double stored at the start of the date. Any other status, or a
    /// failed conversion, returns false, and the system time buffer should then not be relied on.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool OleDateTimeGetAsSystemTime(ATL.COleDateTime* date, _SYSTEMTIME* sysTime) {
        if (*(int*)((byte*)date + 8) == 0 && VariantTimeToSystemTime(*(double*)date, sysTime) != 0) {
            return true;
        }
        return false;
    }

    /// <summary>
    /// Checks the index against the size at offset 8, then adds index times 4 to the data pointer
    /// held at offset 4. For index 2, that is the data pointer plus 8. A negative index, or one
    /// equal to or past the size, goes to AfxThrowInvalidArgException, which throws, so the null
    /// return is not reached in practice.
    /// </summary>
    internal static unsafe ATL.CString* StringArrayElementAt(CStringArray* array, int index) {
        if (index >= 0 && index < *(int*)((byte*)array + 8)) {
            return (ATL.CString*)(*(byte**)((byte*)array + 4) + index * 4);
        }
        AfxThrowInvalidArgException();
        return null;
    }

    /// <summary>
    /// Reads the same size field that StringArrayElementAt checks indexes against, so valid indexes
    /// run from 0 to this value minus one.
    /// </summary>
    internal static unsafe int StringArrayGetSize(CStringArray* array) {
        return *(int*)((byte*)array + 8);
    }

    internal static unsafe ATL.IAtlStringMgr* GetStringManager() {
        return AfxGetStringManager();
    }

    /// <summary>
    /// The display base is the int at offset 56, written by SetProgramBlockIODisplayBase.
    /// SetProgramBlockIOEntryBase writes a separate base at offset 52.
    /// </summary>
    internal static unsafe NumberBase ProgramBlockIODisplayBase(CProgramBlockIO* io) {
        return (NumberBase)(*(int*)((byte*)io + 56));
    }

    internal static unsafe ushort ProgramBlockUShort148(CProgramBlock* block) {
        return *(ushort*)((byte*)block + 148);
    }

    internal static unsafe byte ProgramBlockByte150(CProgramBlock* block) {
        return *((byte*)block + 150);
    }

    internal static unsafe ushort AttnInfoId(CAttnInfo* info) {
        return *(ushort*)((byte*)info + 4);
    }

    /// <summary>
    /// Returns the address of the string embedded at offset 8 of the info record, so the text can
    /// be read or changed in place.
    /// </summary>
    internal static unsafe ATL.CString* AttnInfoText(CAttnInfo* info) {
        return (ATL.CString*)((byte*)info + 8);
    }

    internal static unsafe uint AttnInfoUInt12(CAttnInfo* info) {
        return *(uint*)((byte*)info + 12);
    }

    internal static unsafe uint AttnInfoUInt16(CAttnInfo* info) {
        return *(uint*)((byte*)info + 16);
    }

    internal static unsafe uint AttnInfoUInt20(CAttnInfo* info) {
        return *(uint*)((byte*)info + 20);
    }

    internal static unsafe uint AttnInfoUInt24(CAttnInfo* info) {
        return *(uint*)((byte*)info + 24);
    }

    internal static unsafe uint AttnInfoUInt28(CAttnInfo* info) {
        return *(uint*)((byte*)info + 28);
    }

    /// <summary>
    /// Returns the address of the time embedded at offset 40. TimeMSecValue then reads its value 12
    /// bytes further in.
    /// </summary>
    internal static unsafe CTimeMSec* AttnInfoTime(CAttnInfo* info) {
        return (CTimeMSec*)((byte*)info + 40);
    }

    /// <summary>
    /// Reads the int at offset 36, the same slot SetAttnInfoBusy overwrites.
    /// </summary>
    internal static unsafe int AttnInfoBusy(CAttnInfo* info) {
        return *(int*)((byte*)info + 36);
    }

    internal static unsafe void SetAttnInfoBusy(CAttnInfo* info, int busy) {
        *(int*)((byte*)info + 36) = busy;
    }

    /// <summary>
    /// The status int at offset 56 is cast to AttentionStatus without checking it against the
    /// enum's members.
    /// </summary>
    internal static unsafe AttentionStatus AttnInfoStatus(CAttnInfo* info) {
        return (AttentionStatus)(*(int*)((byte*)info + 56));
    }

    internal static unsafe uint AttnInfoUInt60(CAttnInfo* info) {
        return *(uint*)((byte*)info + 60);
    }

    internal static unsafe ushort ProgramBlockUShort216(CProgramBlock* block) {
        return *(ushort*)((byte*)block + 216);
    }

    /// <summary>
    /// The map is passed to the tree routine as it is, since its storage is treated as the tree
    /// itself. AssignAttnMap uses the same cast.
    /// </summary>
    internal static unsafe void DestroyAttnMap(std.AttnMap* map) {
        DestroyAttnTree((std.AttnTree*)map);
    }

    /// <summary>
    /// Assigns by calling AssignAttnTree on the underlying trees, then returns the left map so
    /// assignments can chain.
    /// </summary>
    internal static unsafe std.AttnMap* AssignAttnMap(std.AttnMap* map, std.AttnMap* _Right) {
        AssignAttnTree((std.AttnTree*)map, (std.AttnTree*)_Right);
        return map;
    }

    /// <summary>
    /// The tree keeps a pointer to its head node at offset 4, and the end iterator is simply that
    /// head node stored in the iterator's single slot. Walks run from the leftmost node until the
    /// iterator's node pointer equals this one.
    /// </summary>
    internal static unsafe std.AttnIterator* AttnTreeEnd(std.AttnTree* tree, std.AttnIterator* result) {
        *(int*)result = *(int*)((byte*)tree + 4);
        return result;
    }

    /// <summary>
    /// An iterator holds just a node pointer. A node's key and value begin 12 bytes into the node,
    /// after its left, parent and right links, and NodeValue uses the same offset.
    /// </summary>
    internal static unsafe std.AttnEntry* AttnIteratorValue(std.AttnIterator* iterator) {
        return (std.AttnEntry*)(*(byte**)iterator + 12);
    }

    /// <summary>
    /// Advances in place through IncrementTreeIterator and returns the same iterator, like a prefix
    /// increment.
    /// </summary>
    internal static unsafe std.AttnIterator* AttnIteratorIncrement(std.AttnIterator* iterator) {
        IncrementTreeIterator((std.AttnUncheckedIterator*)iterator);
        return iterator;
    }

    /// <summary>
    /// Two iterators differ exactly when their node pointers differ; nothing else about them is
    /// compared.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool AttnIteratorNotEqual(std.AttnConstIterator* iterator, std.AttnConstIterator* _Right) {
        return *(int*)iterator != *(int*)_Right;
    }

    /// <summary>
    /// A node's left link sits at offset 0, so the head node pointer read from offset 4 can serve
    /// directly as the address of the head's left link, which holds the leftmost node.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node** AttnTreeLeftmost(std.AttnTree* tree) {
        return *(std.AttnTreeNodes._Node***)((byte*)tree + 4);
    }

    /// <summary>
    /// Frees the block whose address is stored 4 bytes into the value. The value object itself is
    /// not freed.
    /// </summary>
    internal static unsafe void ReleaseAttnTreeValue(std.AttnTreeValue* value) {
        delete(*(void**)((byte*)value + 4));
    }

    /// <summary>
    /// Stores only the node pointer. The list argument is accepted but not kept, which is why
    /// iterators compare by node alone.
    /// </summary>
    internal static unsafe std.AttnIterator* ConstructAttnIterator(std.AttnIterator* iterator, std.AttnTreeNodes._Node* _Pnode, std.AttnTreeValue* _Plist) {
        *(std.AttnTreeNodes._Node**)iterator = _Pnode;
        return iterator;
    }

    /// <summary>
    /// Computes the same address as AttnIteratorValue.
    /// </summary>
    internal static unsafe std.AttnEntry* AttnIteratorPointer(std.AttnIterator* iterator) {
        return (std.AttnEntry*)(*(byte**)iterator + 12);
    }

    internal static unsafe std.AttnConstIterator* AttnConstIteratorIncrement(std.AttnConstIterator* iterator) {
        IncrementTreeIterator((std.AttnUncheckedIterator*)iterator);
        return iterator;
    }

    /// <summary>
    /// The inverse of AttnIteratorNotEqual: equal when both iterators hold the same node pointer.
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool AttnConstIteratorEqual(std.AttnConstIterator* iterator, std.AttnConstIterator* _Right) {
        return *(int*)iterator == *(int*)_Right;
    }

    /// <summary>
    /// Writes nothing into the result buffer and returns it unchanged, so the comparer it yields
    /// carries whatever bytes the caller put there.
    /// </summary>
    internal static unsafe std.AttnKeyCompare* AttnTreeKeyComp(std.AttnTree* tree, std.AttnKeyCompare* result) {
        return result;
    }

    /// <summary>
    /// Because the left link is the node's first field, the node's own address is also the address
    /// of its left link.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node** NodeLeft(std.AttnTreeNodes._Node* _Pnode) {
        return (std.AttnTreeNodes._Node**)_Pnode;
    }

    /// <summary>
    /// Copies no state and returns the target unchanged.
    /// </summary>
    internal static unsafe std.AttnEntryAllocator* AssignEntryAllocator(std.AttnEntryAllocator* allocator, std.AttnEntryAllocator* other) {
        return allocator;
    }

    /// <summary>
    /// Frees the single node passed in; the count argument is not used.
    /// </summary>
    internal static unsafe void DeallocateNode(std.AttnNodeAllocator* allocator, std.AttnTreeNodes._Node* _Ptr, uint count) {
        delete((void*)_Ptr);
    }

    internal static unsafe std.AttnConstIterator* ConstructAttnConstIterator(std.AttnConstIterator* iterator, std.AttnTreeNodes._Node* _Pnode, std.AttnTreeValue* _Plist) {
        *(std.AttnTreeNodes._Node**)iterator = _Pnode;
        return iterator;
    }

    internal static unsafe std.AttnEntry* AttnConstIteratorValue(std.AttnConstIterator* iterator) {
        return (std.AttnEntry*)(*(byte**)iterator + 12);
    }

    /// <summary>
    /// The element count lives at offset 8 of the tree, after the head pointer at offset 4.
    /// </summary>
    internal static unsafe uint AttnTreeSize(std.AttnTree* tree) {
        return *(uint*)((byte*)tree + 8);
    }

    /// <summary>
    /// The head node's right link, at head plus 8, holds the rightmost node.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node** AttnTreeRightmost(std.AttnTree* tree) {
        return (std.AttnTreeNodes._Node**)(*(byte**)((byte*)tree + 4) + 8);
    }

    /// <summary>
    /// The head node's parent link, at head plus 4, holds the root. NodeParent reads the same
    /// offset on ordinary nodes.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node** AttnTreeRoot(std.AttnTree* tree) {
        return (std.AttnTreeNodes._Node**)(*(byte**)((byte*)tree + 4) + 4);
    }

    /// <summary>
    /// The color is one byte at node offset 20. It is followed by the nil marker byte at offset 21,
    /// which EraseSubtree tests.
    /// </summary>
    internal static unsafe sbyte* NodeColor(std.AttnTreeNodes._Node* _Pnode) {
        return (sbyte*)((byte*)_Pnode + 20);
    }

    internal static unsafe sbyte* NodeIsNil(std.AttnTreeNodes._Node* _Pnode) {
        return (sbyte*)((byte*)_Pnode + 21);
    }

    /// <summary>
    /// Node layout used throughout: left link at 0, parent at 4, right at 8, key and value from 12,
    /// color at 20, nil marker at 21.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node** NodeParent(std.AttnTreeNodes._Node* _Pnode) {
        return (std.AttnTreeNodes._Node**)((byte*)_Pnode + 4);
    }

    internal static unsafe std.AttnTreeNodes._Node** NodeRight(std.AttnTreeNodes._Node* _Pnode) {
        return (std.AttnTreeNodes._Node**)((byte*)_Pnode + 8);
    }

    internal static unsafe std.AttnEntry* NodeValue(std.AttnTreeNodes._Node* _Pnode) {
        return (std.AttnEntry*)((byte*)_Pnode + 12);
    }

    /// <summary>
    /// Builds nothing: the compare and allocator arguments are ignored and the nodes object is
    /// returned as it is.
    /// </summary>
    internal static unsafe std.AttnTreeNodes* ConstructAttnTreeNodes(std.AttnTreeNodes* nodes, std.AttnKeyCompare* _Parg, std.AttnEntryAllocator* _Al) {
        return nodes;
    }

    /// <summary>
    /// Allocation goes to AllocateNodeArray with a null hint, so the allocator argument plays no
    /// part.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node* AllocateNodes(std.AttnNodeAllocator* allocator, uint _Count) {
        return AllocateNodeArray(_Count, null);
    }

    internal static unsafe std.AttnUncheckedIterator* ConstructUncheckedIterator(std.AttnUncheckedIterator* iterator, std.AttnTreeNodes._Node* _Pnode, std.AttnTreeValue* _Plist) {
        *(std.AttnTreeNodes._Node**)iterator = _Pnode;
        return iterator;
    }

    /// <summary>
    /// Recurses into each node's right child while walking down the left spine in a loop, so the
    /// recursion depth grows only with right-child steps. The left child is read before the node is
    /// deleted, because the node's links are gone afterwards. The walk stops at the first node
    /// whose nil byte at offset 21 is nonzero, so a node marked nil is never deleted here. Nodes
    /// are freed with delete alone, and their entries get no destructor call.
    /// </summary>
    internal static unsafe void EraseSubtree(std.AttnTree* tree, std.AttnTreeNodes._Node* _Rootnode) {
        std.AttnTreeNodes._Node* node = _Rootnode;
        while (*(sbyte*)((byte*)node + 21) == 0) {
            EraseSubtree(tree, *(std.AttnTreeNodes._Node**)((byte*)node + 8));
            node = *(std.AttnTreeNodes._Node**)node;
            delete((void*)_Rootnode);
            _Rootnode = node;
        }
    }

    /// <summary>
    /// Returns the comparer untouched. The key compare argument is taken by value and not stored.
    /// </summary>
    internal static unsafe std.AttnTreeComparer* ConstructAttnTreeComparer(std.AttnTreeComparer* comparer, std.AttnKeyCompare _Parg) {
        return comparer;
    }

    /// <summary>
    /// Unwraps the iterator to the node pointer held in its first slot.
    /// </summary>
    internal static unsafe std.AttnTreeNodes._Node* UncheckedIteratorNode(std.AttnUncheckedIterator* iterator) {
        return *(std.AttnTreeNodes._Node**)iterator;
    }

    /// <summary>
    /// Exchanges two bytes through a temporary.
    /// </summary>
    internal static unsafe void SwapChars(sbyte* _Left, sbyte* _Right) {
        sbyte temp = *_Left;
        *_Left = *_Right;
        *_Right = temp;
    }

    /// <summary>
    /// EntryAddressOf, ForwardChar, ForwardEntry, ForwardKey and ForwardAttnInfo all return their
    /// argument unchanged.
    /// </summary>
    internal static unsafe std.AttnEntry* EntryAddressOf(std.AttnEntry* _Val) {
        return _Val;
    }

    /// <summary>
    /// An entry holds only a key and a pointer, so destroying it in place does nothing. In
    /// particular, the CAttnInfo it points to is not released, and the same holds for
    /// AllocatorDestroyEntry and DestroyEntry.
    /// </summary>
    internal static unsafe void DestroyEntryInPlace(std.AttnEntryAllocator* _Alval, std.AttnEntry* _Pdest) {
    }

    internal static unsafe std.AttnNodeAllocator* ConstructNodeAllocator(std.AttnNodeAllocator* allocator, std.AttnEntryAllocator* other) {
        return allocator;
    }

    internal static unsafe void AllocatorDestroyEntry(std.AttnEntryAllocator* allocator, std.AttnEntry* _Ptr) {
    }

    internal static unsafe sbyte* ForwardChar(sbyte* _Arg) {
        return _Arg;
    }

    internal static unsafe std.AttnEntry* ForwardEntry(std.AttnEntry* _Arg) {
        return _Arg;
    }

    /// <summary>
    /// Copies the 16-bit key and the 4-byte value at offset 4 only when the destination is
    /// non-null. The two bytes between them are not written.
    /// </summary>
    internal static unsafe void ConstructEntryInPlace(std.AttnEntryAllocator* _Alval, std.AttnEntry* _Pdest, std.AttnEntry* _Src) {
        if (_Pdest != null) {
            *(ushort*)_Pdest = *(ushort*)_Src;
            *(int*)((byte*)_Pdest + 4) = *(int*)((byte*)_Src + 4);
        }
    }

    internal static unsafe void DestroyEntry(std.AttnEntry* _Ptr) {
    }

    internal static unsafe void AllocatorConstructEntry(std.AttnEntryAllocator* allocator, std.AttnEntry* _Ptr, std.AttnEntry* _Val) {
        if (_Ptr != null) {
            *(ushort*)_Ptr = *(ushort*)_Val;
            *(int*)((byte*)_Ptr + 4) = *(int*)((byte*)_Val + 4);
        }
    }

    /// <summary>
    /// Copies the same two fields as ConstructEntryInPlace but without a null check, and returns
    /// the destination.
    /// </summary>
    internal static unsafe std.AttnEntry* CopyAttnEntry(std.AttnEntry* entry, std.AttnEntry* _Right) {
        *(ushort*)entry = *(ushort*)_Right;
        *(int*)((byte*)entry + 4) = *(int*)((byte*)_Right + 4);
        return entry;
    }

    /// <summary>
    /// Builds a pair from the key and the CAttnInfo pointer, copying the pointer's bits. The pair
    /// and the caller then refer to the same info record rather than to copies of it.
    /// </summary>
    internal static unsafe std.AttnPair* ConstructAttnPair(std.AttnPair* pair, ushort* _Val1, CAttnInfo** _Val2) {
        *(ushort*)pair = *_Val1;
        *(int*)((byte*)pair + 4) = *(int*)_Val2;
        return pair;
    }

    internal static unsafe ushort* ForwardKey(ushort* _Arg) {
        return _Arg;
    }

    internal static unsafe CAttnInfo** ForwardAttnInfo(CAttnInfo** _Arg) {
        return _Arg;
    }

    /// <summary>
    /// Placement form: there is nothing to free, since the storage belongs to the caller.
    /// </summary>
    internal static unsafe void delete(void* pointer, void* where) {
    }

    /// <summary>
    /// Placement form: no memory is allocated and the given address comes back, so the size is not
    /// used.
    /// </summary>
    internal static unsafe void* @new(uint size, void* _Where) {
        return _Where;
    }

    /// <summary>
    /// Does nothing with the iterator or the container.
    /// </summary>
    internal static unsafe void AdoptIterator(std._Iterator_base0* iterator, void* container) {
    }

    /// <summary>
    /// Copies the 32-bit value bit for bit into offset 4 of the number object.
    /// </summary>
    internal static unsafe void SetNumberIOValue(CNumberIO* numberIO, uint* value) {
        *(int*)((byte*)numberIO + 4) = *(int*)value;
    }

    internal static unsafe byte ProgramBlockIOByte32(CProgramBlockIO* io) {
        return *((byte*)io + 32);
    }

    internal static unsafe int ProgramBlockIOInt40(CProgramBlockIO* io) {
        return *(int*)((byte*)io + 40);
    }

    internal static unsafe int ProgramBlockIOInt44(CProgramBlockIO* io) {
        return *(int*)((byte*)io + 44);
    }

    internal static unsafe void SetProgramBlockIOEntryBase(CProgramBlockIO* io, NumberBase @base) {
        *(int*)((byte*)io + 52) = (int)@base;
    }

    internal static unsafe void SetProgramBlockIODisplayBase(CProgramBlockIO* io, NumberBase @base) {
        *(int*)((byte*)io + 56) = (int)@base;
    }

    internal static unsafe uint ProgramBlockIOUInt68(CProgramBlockIO* io) {
        return *(uint*)((byte*)io + 68);
    }

    /// <summary>
    /// Returns the address of the number object embedded at offset 72, the object SetNumberIOValue
    /// writes into.
    /// </summary>
    internal static unsafe CNumberIO* ProgramBlockIONumber(CProgramBlockIO* io) {
        return (CNumberIO*)((byte*)io + 72);
    }

    /// <summary>
    /// Returns the address of the word array embedded at offset 176.
    /// </summary>
    internal static unsafe CWordArray* ProgramBlockIOWords(CProgramBlockIO* io) {
        return (CWordArray*)((byte*)io + 176);
    }

    /// <summary>
    /// The symbol type is the int at offset 196, the slot SetProgramBlockIOSymbolType writes.
    /// </summary>
    internal static unsafe SymbolType ProgramBlockIOSymbolType(CProgramBlockIO* io) {
        return (SymbolType)(*(int*)((byte*)io + 196));
    }

    internal static unsafe void SetProgramBlockIOSymbolType(CProgramBlockIO* io, SymbolType @set) {
        *(int*)((byte*)io + 196) = (int)@set;
    }

    internal static unsafe int ProgramBlockIOState(CProgramBlockIO* io) {
        return *(int*)((byte*)io + 200);
    }

    /// <summary>
    /// Stores the flag as an int, 1 for true and 0 for false, and ProgramBlockIOState returns it as
    /// that int.
    /// </summary>
    internal static unsafe void SetProgramBlockIOState(CProgramBlockIO* io, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool state) {
        *(int*)((byte*)io + 200) = state ? 1 : 0;
    }

    /// <summary>
    /// Returns the string at offset 8 of the node named by the current position, and moves the
    /// position to that node's next link, read from the node's first field. Starting from
    /// StringListGetHeadPosition, repeated calls visit each string until the position becomes null.
    /// A null position raises the invalid argument exception, which throws, so the node is never
    /// dereferenced.
    /// </summary>
    internal static unsafe ATL.CString* StringListGetNext(CStringList* list, __POSITION** rPosition) {
        CStringList.CNode* node = *(CStringList.CNode**)rPosition;
        if (node == null) {
            AfxThrowInvalidArgException();
        }
        *rPosition = *(__POSITION**)node;
        return (ATL.CString*)((byte*)node + 8);
    }

    /// <summary>
    /// The head position is the pointer at offset 4 of the list. A null result means there is
    /// nothing to pass to StringListGetNext.
    /// </summary>
    internal static unsafe __POSITION* StringListGetHeadPosition(CStringList* list) {
        return *(__POSITION**)((byte*)list + 4);
    }

    internal static unsafe uint ProgramBlockIOUInt64(CProgramBlockIO* io) {
        return *(uint*)((byte*)io + 64);
    }

    /// <summary>
    /// Reads the block pointer at offset 4, one of the fields CopyProgramBlockIOContext carries
    /// over.
    /// </summary>
    internal static unsafe CProgramBlock* ProgramBlockIOContextBlock(CProgramBlockIOContext* context) {
        return *(CProgramBlock**)((byte*)context + 4);
    }

    internal static unsafe int UserAreaCommentTableCount(CUserAreaCommentInfoTable* table) {
        return *(int*)((byte*)table + 16);
    }

    internal static unsafe ConfigStructType ConfigEntryType(CConfigListEntry* entry) {
        return (ConfigStructType)(*(int*)((byte*)entry + 8));
    }

    internal static unsafe int ConfigEntryInt12(CConfigListEntry* entry) {
        return *(int*)((byte*)entry + 12);
    }

    internal static unsafe ushort ConfigEntryId(CConfigListEntry* entry) {
        return *(ushort*)((byte*)entry + 4);
    }

    internal static unsafe int ConfigListCount(CConfigList* list) {
        return *(int*)((byte*)list + 12);
    }

    /// <summary>
    /// Returns the address of the config list embedded at offset 676, whose count ConfigListCount
    /// reads.
    /// </summary>
    internal static unsafe CConfigList* DocConfigList(CFCAdminDoc* doc) {
        return (CConfigList*)((byte*)doc + 676);
    }

    internal static unsafe int ObArrayGetSize(CObArray* array) {
        return *(int*)((byte*)array + 8);
    }

    internal static unsafe int StringListGetCount(CStringList* list) {
        return *(int*)((byte*)list + 12);
    }

    internal static unsafe int ProgramBlockInputInt460(CProgramBlockInput* input) {
        return *(int*)((byte*)input + 460);
    }

    internal static unsafe float DocFloat984(CFCAdminDoc* doc) {
        return *(float*)((byte*)doc + 984);
    }

    internal static unsafe float DocFloat988(CFCAdminDoc* doc) {
        return *(float*)((byte*)doc + 988);
    }

    internal static unsafe int DrawViewInt408(CDrawView* view) {
        return *(int*)((byte*)view + 408);
    }

    internal static unsafe void SetDrawViewInt408(CDrawView* view, int value) {
        *(int*)((byte*)view + 408) = value;
    }

    internal static unsafe int DrawViewInt412(CDrawView* view) {
        return *(int*)((byte*)view + 412);
    }

    internal static unsafe void SetDrawViewInt412(CDrawView* view, int value) {
        *(int*)((byte*)view + 412) = value;
    }

    /// <summary>
    /// Returns the address of the size embedded at offset 280, so writes through it change the
    /// view.
    /// </summary>
    internal static unsafe CSize* DrawViewSize(CDrawView* view) {
        return (CSize*)((byte*)view + 280);
    }

    internal static unsafe int DrawViewInt400(CDrawView* view) {
        return *(int*)((byte*)view + 400);
    }

    /// <summary>
    /// The selection is held in three fields: the selected block pointer at 244, the kind of item
    /// at 248 and an index at 252. The hover state follows the same pattern at 540, 544 and 548.
    /// </summary>
    internal static unsafe ItemSelected DrawViewSelectedItem(CDrawView* view) {
        return (ItemSelected)(*(int*)((byte*)view + 248));
    }

    internal static unsafe int DrawViewSelectedIndex(CDrawView* view) {
        return *(int*)((byte*)view + 252);
    }

    internal static unsafe CDraggableBlock* DrawViewSelectedBlock(CDrawView* view) {
        return *(CDraggableBlock**)((byte*)view + 244);
    }

    internal static unsafe int DrawViewInt308(CDrawView* view) {
        return *(int*)((byte*)view + 308);
    }

    /// <summary>
    /// Hover counterpart of DrawViewSelectedItem, 296 bytes further into the view.
    /// </summary>
    internal static unsafe ItemSelected DrawViewHoverItem(CDrawView* view) {
        return (ItemSelected)(*(int*)((byte*)view + 544));
    }

    internal static unsafe int DrawViewHoverIndex(CDrawView* view) {
        return *(int*)((byte*)view + 548);
    }

    internal static unsafe CDraggableBlock* DrawViewHoverBlock(CDrawView* view) {
        return *(CDraggableBlock**)((byte*)view + 540);
    }

    internal static unsafe int DrawViewInt552(CDrawView* view) {
        return *(int*)((byte*)view + 552);
    }

    internal static unsafe int DrawViewInt464(CDrawView* view) {
        return *(int*)((byte*)view + 464);
    }

    /// <summary>
    /// Writes a single byte at offset 568, unlike the int-sized fields elsewhere in the view.
    /// </summary>
    internal static unsafe void SetDrawViewScaleLastPage(CDrawView* view, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool scaleLastPage) {
        *(bool*)((byte*)view + 568) = scaleLastPage;
    }

    internal static unsafe void SetDrawViewScaleFactor(CDrawView* view, float scaleFactor) {
        *(float*)((byte*)view + 572) = scaleFactor;
    }

    internal static unsafe CUserAreaCommentInfo* DrawViewComment(CDrawView* view) {
        return *(CUserAreaCommentInfo**)((byte*)view + 604);
    }

    internal static unsafe int PageLayoutInt0(CPageLayout* layout) {
        return *(int*)layout;
    }

    internal static unsafe float PageLayoutFloat20(CPageLayout* layout) {
        return *(float*)((byte*)layout + 20);
    }

    internal static unsafe float PageLayoutFloat24(CPageLayout* layout) {
        return *(float*)((byte*)layout + 24);
    }

    /// <summary>
    /// Allocates a normal GCHandle for the managed events object and stores its IntPtr form in the
    /// native slot. This keeps the object alive for as long as the handle exists. Each root made
    /// here must later go to FreeDrawViewEventsRoot.
    /// </summary>
    internal static unsafe GcRootDrawViewEvents* ConstructDrawViewEventsRoot(GcRootDrawViewEvents* root, Basler.BESTCOMSPro.ccTool.App.DrawViewEvents t) {
        *(System.IntPtr*)root = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc((object)t));
        return root;
    }

    /// <summary>
    /// Looks up the object behind the other root's handle and allocates a new handle for it. The
    /// two roots then own separate handles to the same object, and each must be freed on its own.
    /// </summary>
    internal static unsafe GcRootDrawViewEvents* ConstructDrawViewEventsRoot(GcRootDrawViewEvents* root, GcRootDrawViewEvents* r) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(*(System.IntPtr*)r);
        *(System.IntPtr*)root = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
        return root;
    }

    /// <summary>
    /// Frees the handle, then zeroes the slot. The managed object becomes collectable once no other
    /// handle or reference holds it.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void FreeDrawViewEventsRoot(GcRootDrawViewEvents* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(*(System.IntPtr*)root);
        handle.Free();
        *(System.IntPtr*)root = System.IntPtr.Zero;
    }

    /// <summary>
    /// Width is right minus left, the ints at offsets 8 and 0. For a rect from (10, 20) to (110,
    /// 70), this gives 100. It is negative when right is less than left.
    /// </summary>
    internal static unsafe int RectWidth(CRect* rect) {
        return *(int*)((byte*)rect + 8) - *(int*)rect;
    }

    /// <summary>
    /// Height is bottom minus top, the ints at offsets 12 and 4. For the same rect, it gives 50.
    /// </summary>
    internal static unsafe int RectHeight(CRect* rect) {
        return *(int*)((byte*)rect + 12) - *(int*)((byte*)rect + 4);
    }

    /// <summary>
    /// Lays the four sides out as left, top, right and bottom at offsets 0, 4, 8 and 12, the order
    /// RectWidth and RectHeight read.
    /// </summary>
    internal static unsafe CRect* ConstructRect(CRect* rect, int l, int t, int r, int b) {
        *(int*)rect = l;
        *(int*)((byte*)rect + 4) = t;
        *(int*)((byte*)rect + 8) = r;
        *(int*)((byte*)rect + 12) = b;
        return rect;
    }

    /// <summary>
    /// Fills the rect through CopyRect, treating it as a tagRECT.
    /// </summary>
    internal static unsafe CRect* ConstructRect(CRect* rect, tagRECT* lpSrcRect) {
        CopyRect((tagRECT*)rect, lpSrcRect);
        return rect;
    }

    /// <summary>
    /// Reads the same byte at offset 60 that SecurityAllows compares command bytes against.
    /// </summary>
    internal static unsafe byte SecurityAccessLevel(CSecurity* security) {
        return *((byte*)security + 60);
    }

    /// <summary>
    /// The int at offset 648 is cast to ControllerState without a check.
    /// </summary>
    internal static unsafe ControllerState DocControllerState(CFCAdminDoc* doc) {
        return (ControllerState)(*(int*)((byte*)doc + 648));
    }

    internal static unsafe CBlockList* DocBlockList(CFCAdminDoc* doc) {
        return (CBlockList*)((byte*)doc + 548);
    }

    internal static unsafe int DocInt976(CFCAdminDoc* doc) {
        return *(int*)((byte*)doc + 976);
    }

    internal static unsafe int DocInt980(CFCAdminDoc* doc) {
        return *(int*)((byte*)doc + 980);
    }

    internal static unsafe CUserDefs* DocUserDefs(CFCAdminDoc* doc) {
        return (CUserDefs*)((byte*)doc + 1160);
    }

    /// <summary>
    /// Same handle pattern as the draw view events roots: one GCHandle per root, released by
    /// FreeBridgeRoot.
    /// </summary>
    internal static unsafe GcRootBridge* ConstructBridgeRoot(GcRootBridge* root, Basler.BESTCOMSPro.ccTool.Bridge.Bridge t) {
        *(System.IntPtr*)root = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc((object)t));
        return root;
    }

    /// <summary>
    /// Makes a second, independent handle to the bridge behind the other root.
    /// </summary>
    internal static unsafe GcRootBridge* ConstructBridgeRoot(GcRootBridge* root, GcRootBridge* r) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(*(System.IntPtr*)r);
        *(System.IntPtr*)root = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
        return root;
    }

    /// <summary>
    /// Frees the bridge handle and clears the slot to zero.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    [System.Security.SecurityCritical]
    internal static unsafe void FreeBridgeRoot(GcRootBridge* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(*(System.IntPtr*)root);
        handle.Free();
        *(System.IntPtr*)root = System.IntPtr.Zero;
    }

    /// <summary>
    /// Same pattern for the connection object; release it with FreeConnectionRoot.
    /// </summary>
    internal static unsafe GcRootConnection* ConstructConnectionRoot(GcRootConnection* root, Basler.BESTCOMSPro.ccTool.Bridge.Connection t) {
        *(System.IntPtr*)root = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc((object)t));
        return root;
    }

    /// <summary>
    /// Makes an independent handle to the same connection as the other root.
    /// </summary>
    internal static unsafe GcRootConnection* ConstructConnectionRoot(GcRootConnection* root, GcRootConnection* r) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(*(System.IntPtr*)r);
        *(System.IntPtr*)root = System.Runtime.InteropServices.GCHandle.ToIntPtr(System.Runtime.InteropServices.GCHandle.Alloc(handle.Target));
        return root;
    }

    /// <summary>
    /// Frees the connection handle and clears the slot to zero.
    /// </summary>
    [System.Security.SecurityCritical]
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void FreeConnectionRoot(GcRootConnection* root) {
        System.Runtime.InteropServices.GCHandle handle = System.Runtime.InteropServices.GCHandle.FromIntPtr(*(System.IntPtr*)root);
        handle.Free();
        *(System.IntPtr*)root = System.IntPtr.Zero;
    }

    /// <summary>
    /// Returns the address of the title string at offset 36 of the document.
    /// </summary>
    internal static unsafe ATL.CString* DocumentTitle(CDocument* document) {
        return (ATL.CString*)((byte*)document + 36);
    }

    /// <summary>
    /// Engineering units layout: a float factor at 4, an int offset at 8, a name string at 12 and a
    /// precision byte at 16. The setters below write the same slots.
    /// </summary>
    internal static unsafe float EngineerUnitsFactor(CEngineerUnits* units) {
        return *(float*)((byte*)units + 4);
    }

    internal static unsafe int EngineerUnitsOffset(CEngineerUnits* units) {
        return *(int*)((byte*)units + 8);
    }

    internal static unsafe byte EngineerUnitsPrecision(CEngineerUnits* units) {
        return *((byte*)units + 16);
    }

    /// <summary>
    /// Assigns into the embedded name through AssignString rather than replacing the string object.
    /// </summary>
    internal static unsafe void SetEngineerUnitsName(CEngineerUnits* units, ATL.CString* str) {
        AssignString((ATL.CString*)((byte*)units + 12), str);
    }

    internal static unsafe void SetEngineerUnitsFactor(CEngineerUnits* units, float fact) {
        *(float*)((byte*)units + 4) = fact;
    }

    internal static unsafe void SetEngineerUnitsOffset(CEngineerUnits* units, int offset) {
        *(int*)((byte*)units + 8) = offset;
    }

    internal static unsafe void SetEngineerUnitsPrecision(CEngineerUnits* units, byte precision) {
        *((byte*)units + 16) = precision;
    }

    /// <summary>
    /// Returns the address of the channel array embedded at offset 220. ObArrayGetSize on it gives
    /// the channel count.
    /// </summary>
    internal static unsafe CObArray* EventDocChannels(CEventDoc* doc) {
        return (CObArray*)((byte*)doc + 220);
    }

    internal static unsafe ATL.CString* ChannelName(CChannelData* channel) {
        return (ATL.CString*)((byte*)channel + 4);
    }

    /// <summary>
    /// Assigns into the embedded name string at offset 4, the same one ChannelName returns.
    /// </summary>
    internal static unsafe void SetChannelName(CChannelData* channel, ATL.CString* name) {
        AssignString((ATL.CString*)((byte*)channel + 4), name);
    }

    internal static unsafe ATL.CString* ChannelSecondString(CChannelData* channel) {
        return (ATL.CString*)((byte*)channel + 8);
    }

    internal static unsafe ATL.CString* ChannelThirdString(CChannelData* channel) {
        return (ATL.CString*)((byte*)channel + 12);
    }

    internal static unsafe int ChannelVisible(CChannelData* channel) {
        return *(int*)((byte*)channel + 16);
    }

    internal static unsafe void SetChannelVisible(CChannelData* channel, int visible) {
        *(int*)((byte*)channel + 16) = visible;
    }

    internal static unsafe uint ChannelColor(CChannelData* channel) {
        return *(uint*)((byte*)channel + 20);
    }

    /// <summary>
    /// Copies the 32-bit color bit for bit from the pointer into offset 20.
    /// </summary>
    internal static unsafe void SetChannelColor(CChannelData* channel, uint* color) {
        *(int*)((byte*)channel + 20) = *(int*)color;
    }

    internal static unsafe float ChannelScale(CChannelData* channel) {
        return *(float*)((byte*)channel + 24);
    }

    internal static unsafe void SetChannelScale(CChannelData* channel, float* scale) {
        *(float*)((byte*)channel + 24) = *scale;
    }

    internal static unsafe uint ChannelUInt28(CChannelData* channel) {
        return *(uint*)((byte*)channel + 28);
    }

    /// <summary>
    /// Returns the address of the point embedded at offset 32.
    /// </summary>
    internal static unsafe CPoint* ChannelPoint(CChannelData* channel) {
        return (CPoint*)((byte*)channel + 32);
    }

    internal static unsafe float ChannelValue(CChannelData* channel) {
        return *(float*)((byte*)channel + 40);
    }

    internal static unsafe void SetChannelValue(CChannelData* channel, float* val) {
        *(float*)((byte*)channel + 40) = *val;
    }

    /// <summary>
    /// Min and max are floats at offsets 44 and 48. SetChannelMin and SetChannelMax each write
    /// their value as given, independently of the other.
    /// </summary>
    internal static unsafe float ChannelMin(CChannelData* channel) {
        return *(float*)((byte*)channel + 44);
    }

    internal static unsafe void SetChannelMin(CChannelData* channel, float min) {
        *(float*)((byte*)channel + 44) = min;
    }

    internal static unsafe float ChannelMax(CChannelData* channel) {
        return *(float*)((byte*)channel + 48);
    }

    internal static unsafe void SetChannelMax(CChannelData* channel, float max) {
        *(float*)((byte*)channel + 48) = max;
    }

    /// <summary>
    /// Reads a pointer stored at offset 56, so the sample array is a separate object the channel
    /// refers to.
    /// </summary>
    internal static unsafe CFloatArray* ChannelSamples(CChannelData* channel) {
        return *(CFloatArray**)((byte*)channel + 56);
    }

    internal static unsafe ILogicBlock* ProgramBlockLogic(CProgramBlock* block) {
        return *(ILogicBlock**)((byte*)block + 320);
    }

    /// <summary>
    /// Reads a stored pointer at offset 216, unlike EventDocChannels, which returns an address
    /// inside the document.
    /// </summary>
    internal static unsafe CEventCOM* EventDocCom(CEventDoc* doc) {
        return *(CEventCOM**)((byte*)doc + 216);
    }

    /// <summary>
    /// Stores the enum's underlying int at offset 272.
    /// </summary>
    internal static unsafe void SetEventDocDataType(CEventDoc* doc, EventDataType type) {
        *(int*)((byte*)doc + 272) = (int)type;
    }

    internal static unsafe uint EventDocUInt240(CEventDoc* doc) {
        return *(uint*)((byte*)doc + 240);
    }

    internal static unsafe float EventDocTint(CEventDoc* doc) {
        return *(float*)((byte*)doc + 268);
    }

    internal static unsafe void SetEventDocTint(CEventDoc* doc, float tint) {
        *(float*)((byte*)doc + 268) = tint;
    }

    internal static unsafe float EventDocPixelsPerPoint(CEventDoc* doc) {
        return *(float*)((byte*)doc + 244);
    }

    /// <summary>
    /// Copies the value behind the pointer into offset 244, the float EventDocPixelsPerPoint reads.
    /// </summary>
    internal static unsafe void SetEventDocPixelsPerPoint(CEventDoc* doc, float* pixPt) {
        *(float*)((byte*)doc + 244) = *pixPt;
    }

    /// <summary>
    /// The Bode document keeps three ranges, each laid out as an auto-calculation flag, then max,
    /// then min. The first uses ints at 320, 324 and 328, and the second ints at 332, 336 and 340.
    /// The third has an int flag at 344 with float max and min at 348 and 352. Each setter copies
    /// the value its pointer argument refers to.
    /// </summary>
    internal static unsafe int BodeFirstAutoCalc(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 320);
    }

    internal static unsafe void SetBodeFirstAutoCalc(CBodeEventDoc* doc, int* doAutoCalc) {
        *(int*)((byte*)doc + 320) = *doAutoCalc;
    }

    internal static unsafe int BodeFirstMax(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 324);
    }

    internal static unsafe void SetBodeFirstMax(CBodeEventDoc* doc, int* max) {
        *(int*)((byte*)doc + 324) = *max;
    }

    internal static unsafe int BodeFirstMin(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 328);
    }

    internal static unsafe void SetBodeFirstMin(CBodeEventDoc* doc, int* min) {
        *(int*)((byte*)doc + 328) = *min;
    }

    internal static unsafe int BodeSecondAutoCalc(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 332);
    }

    internal static unsafe void SetBodeSecondAutoCalc(CBodeEventDoc* doc, int* doAutoCalc) {
        *(int*)((byte*)doc + 332) = *doAutoCalc;
    }

    internal static unsafe int BodeSecondMax(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 336);
    }

    internal static unsafe void SetBodeSecondMax(CBodeEventDoc* doc, int* max) {
        *(int*)((byte*)doc + 336) = *max;
    }

    internal static unsafe int BodeSecondMin(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 340);
    }

    internal static unsafe void SetBodeSecondMin(CBodeEventDoc* doc, int* min) {
        *(int*)((byte*)doc + 340) = *min;
    }

    internal static unsafe int BodeThirdAutoCalc(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 344);
    }

    internal static unsafe void SetBodeThirdAutoCalc(CBodeEventDoc* doc, int* doAutoCalc) {
        *(int*)((byte*)doc + 344) = *doAutoCalc;
    }

    /// <summary>
    /// Unlike the first two ranges, the third stores max and min as floats.
    /// </summary>
    internal static unsafe float BodeThirdMax(CBodeEventDoc* doc) {
        return *(float*)((byte*)doc + 348);
    }

    internal static unsafe void SetBodeThirdMax(CBodeEventDoc* doc, float* max) {
        *(float*)((byte*)doc + 348) = *max;
    }

    internal static unsafe float BodeThirdMin(CBodeEventDoc* doc) {
        return *(float*)((byte*)doc + 352);
    }

    internal static unsafe void SetBodeThirdMin(CBodeEventDoc* doc, float* min) {
        *(float*)((byte*)doc + 352) = *min;
    }

    internal static unsafe int BodeInt356(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 356);
    }

    /// <summary>
    /// Reads an 8-byte double at offset 360, right after the int at 356.
    /// </summary>
    internal static unsafe double BodeDouble360(CBodeEventDoc* doc) {
        return *(double*)((byte*)doc + 360);
    }

    internal static unsafe int BodeInt368(CBodeEventDoc* doc) {
        return *(int*)((byte*)doc + 368);
    }
}
