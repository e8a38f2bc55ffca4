/*
 * Gives fixed-offset accessors and small helpers over native object layouts: UTF-8 line reading
 * and writing on a stdio file, walks over linked object lists, write buffers that collect device
 * values with a running byte count, per-configuration flags on drawable blocks, and temporary
 * buffers that live inline or on the heap. Device data reads go through a GCHandle stored at
 * offset 4 of the native object, which keeps the managed DeviceReadData reachable.
 * DeviceDataCopyBytes caches the byte order at offset 12, and the buffer-based UInt16/UInt32
 * readers use that cached flag, so they must run after it. Overflow and allocation failures are
 * raised through AtlThrow.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using ATL;
using Basler.BESTCOMSPro.Communications;

internal partial class Module1
{
	/// <summary>
	/// Reads one line of UTF-8 bytes through fgets into a scratch buffer of nMax bytes. It converts
	/// the line to UTF-16 and copies at most nMax wide chars into lpsz. A null lpsz throws before
	/// any read.
	/// </summary>
	internal unsafe static char* CStdioFileUtf8ReadString(CStdioFile_UTF8* b, char* lpsz, uint nMax)
	{
		if ((nint)lpsz == 0)
		{
			AfxThrowInvalidArgException();
		}
		sbyte* ptr = (sbyte*)hix(nMax);
		char* result;
		// The int at offset 20 is the stream handle passed to fgets, feof, clearerr and fputs.
		if (fgets(ptr, (int)nMax, *(int*)((nint)b + 20)) == null)
		{
			// A null from fgets means either end of file or an error. At end of file the method
			// returns null without throwing, so callers can stop looping on null.
			if (feof(*(int*)((nint)b + 20)) == 0)
			{
				// The stream's error state is cleared before throwing, so later reads on the same
				// object do not fail at once.
				clearerr(*(int*)((nint)b + 20));
				AfxThrowFileException(1, *(int*)__doserrno(), hiw((CSimpleStringW*)((byte*)b + 12)));
			}
			result = null;
		}
		else
		{
			uint num;
			// Doubles nMax to get a byte size for the wide buffer and clamps it to avoid
			// wrap-around. For example, nMax 100 gives 200 bytes, and anything above 2147483647
			// becomes uint.MaxValue.
			if (nMax <= 2147483647u)
			{
				num = nMax << 1;
			}
			else
			{
				num = uint.MaxValue;
			}
			char* ptr2 = (char*)hix(num);
			sbyte* ptr3 = ptr;
			// Walks to the terminating zero to get the byte length of the line. An empty line
			// leaves num2 at 0.
			if (*ptr != 0)
			{
				do
				{
					ptr3++;
				}
				while (*ptr3 != 0);
			}
			int num2 = (int)((nint)ptr3 - (nint)ptr);
			// Passing num2 + 1 converts the terminator too, so the wide result is already
			// zero-terminated.
			MultiByteToWideChar(65001u, 0u, ptr, num2 + 1, ptr2, (int)nMax);
			wcsncpy(lpsz, ptr2, (uint)nMax);
			// Both scratch buffers are released only after wcsncpy has copied the text into the
			// caller's buffer.
			hiy(ptr2);
			hiy(ptr);
			result = lpsz;
		}
		return result;
	}

	/// <summary>
	/// Converts the wide string to UTF-8 and writes it with fputs, which adds no newline. A null
	/// lpsz throws before any conversion.
	/// </summary>
	internal unsafe static void CStdioFileUtf8WriteString(CStdioFile_UTF8* b, char* lpsz)
	{
		if ((nint)lpsz == 0)
		{
			AfxThrowInvalidArgException();
		}
		int num = lstrlenW(lpsz);
		// The first WideCharToMultiByte call passes a zero output size, so it only measures. The
		// +1 leaves room for the terminator. For example, "é" measures 2 bytes, so num2 is 3 and 4
		// bytes are allocated.
		int num2 = WideCharToMultiByte(65001u, 0u, lpsz, num, 0, 0, 0, 0) + 1;
		sbyte* ptr = (sbyte*)hix((uint)(num2 + 1));
		WideCharToMultiByte(65001u, 0u, lpsz, num, ptr, num2, 0, 0);
		*(sbyte*)((nint)ptr + num2) = 0;
		// fputs returns -1 on failure. This becomes a file exception with cause 13, the current
		// error number, and the string held at offset 12 of the file object.
		if (fputs(ptr, *(int*)((nint)b + 20)) == -1)
		{
			AfxThrowFileException(13, *(int*)__doserrno(), hiw((CSimpleStringW*)((byte*)b + 12)));
		}
		hiy(ptr);
	}

	internal unsafe static DeviceDataTypeLegacy DeviceValueGetDataType(CDeviceValue* b)
	{
		return (DeviceDataTypeLegacy)(*(int*)((nint)b + 24));
	}

	internal unsafe static void ciw(CDeviceValue* b)
	{
		hjg((CByteArray*)((byte*)b + 4));
	}

	/// <summary>
	/// The write list is embedded at offset 4, so its head pointer sits at offset 8 of the outer
	/// object.
	/// </summary>
	internal unsafe static __POSITION* DeviceWriteDataGetHeadPosition(CDeviceWriteData* b)
	{
		return (__POSITION*)*(int*)((nint)b + 8);
	}

	/// <summary>
	/// A position is the address of a list node: the node's first word links to the next node and
	/// its data pointer sits at offset 8. The caller's position moves to the next node before the
	/// value is returned, so the caller ends the walk when the position becomes null. Calling it
	/// with a null position throws.
	/// </summary>
	internal unsafe static CDeviceValue* DeviceWriteDataGetNext(CDeviceWriteData* b, __POSITION** pos)
	{
		CObList.CNode* ptr = (CObList.CNode*)*(int*)pos;
		if ((nint)ptr == 0)
		{
			AfxThrowInvalidArgException();
		}
		*(int*)pos = *(int*)ptr;
		return (CDeviceValue*)*(int*)((nint)ptr + 8);
	}

	internal unsafe static ushort WORDValueGetValue(CWORDValue* b)
	{
		return *(ushort*)((nint)b + 28);
	}

	internal unsafe static uint DWORDValueGetValue(CDWORDValue* b)
	{
		return (uint)(*(int*)((nint)b + 28));
	}

	internal unsafe static float FloatValueGetValue(CFloatValue* b)
	{
		return *(float*)((nint)b + 28);
	}

	internal unsafe static byte ByteValueGetValue(CByteValue* b)
	{
		return *(byte*)((nint)b + 28);
	}

	internal unsafe static int cjt(CStringValue* b)
	{
		return *(int*)((nint)b + 32);
	}

	internal unsafe static int cju(CStringValue* b)
	{
		return *(int*)((nint)b + 36);
	}

	internal unsafe static CByteArray* ByteArrayValueGetArray(CByteArrayValue* b)
	{
		return (CByteArray*)((byte*)b + 28);
	}

	internal unsafe static int cjx(CByteArrayValue* b)
	{
		return *(int*)((nint)b + 48);
	}

	/// <summary>
	/// Allocates a 52-byte value object, builds it from the raw buffer, and appends it to the list
	/// at offset 4. The running total at offset 32 grows by size, and DeviceWriteDataGetByteCount
	/// reports that total. If the allocation returns null, null is appended and the count still
	/// grows.
	/// </summary>
	internal unsafe static void DeviceWriteDataAddByteArray(CDeviceWriteData* b, byte* buffer, int size)
	{
		CByteArrayValue* ptr = (CByteArrayValue*)@new(52u);
		bool flag = false;
		CByteArrayValue* rhs;
		// The flag tracks whether construction finished. If ckh throws, the raw 52-byte block is
		// released through OperatorDelete during unwinding.
		try
		{
			if ((nint)ptr != 0)
			{
				rhs = ckh(ptr, buffer, size);
				flag = true;
			}
			else
			{
				rhs = null;
				flag = true;
			}
		}
		finally
		{
			if (!flag)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		hjb((CObList*)((byte*)b + 4), (CObject*)rhs);
		*(int*)((nint)b + 32) += size;
	}

	/// <summary>
	/// Same as the raw-buffer overload, but ckh builds the value from a CByteArray. The byte total
	/// grows by the given size, not by the array's own count.
	/// </summary>
	internal unsafe static void DeviceWriteDataAddByteArray(CDeviceWriteData* b, CByteArray* buffer, int size)
	{
		CByteArrayValue* ptr = (CByteArrayValue*)@new(52u);
		bool flag = false;
		CByteArrayValue* rhs;
		try
		{
			if ((nint)ptr != 0)
			{
				rhs = ckh(ptr, buffer, size);
				flag = true;
			}
			else
			{
				rhs = null;
				flag = true;
			}
		}
		finally
		{
			if (!flag)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), ptr);
			}
		}
		hjb((CObList*)((byte*)b + 4), (CObject*)rhs);
		*(int*)((nint)b + 32) += size;
	}

	/// <summary>
	/// Unlike DeviceWriteDataAddByteArray, this leaves the byte total at offset 32 unchanged.
	/// </summary>
	internal unsafe static void DeviceWriteDataAddValue(CDeviceWriteData* b, CDeviceValue* value)
	{
		hjb((CObList*)((byte*)b + 4), (CObject*)value);
	}

	/// <summary>
	/// ObjectDump, ckl, ObjectSerialize, ckt and cla have empty bodies, so calls to them have no
	/// effect.
	/// </summary>
	internal unsafe static void ObjectDump(CObject* b, CDumpContext* dc)
	{
	}

	internal unsafe static void ckl(CObject* b)
	{
	}

	internal unsafe static void ObjectSerialize(CObject* b, CArchive* ar)
	{
	}

	/// <summary>
	/// The current count at offset 8 is used as the index for the new element, and that index is
	/// returned. For example, with three elements the byte goes to index 3 and 3 is returned.
	/// </summary>
	internal unsafe static int ByteArrayAdd(CByteArray* b, byte newElement)
	{
		int result = *(int*)((nint)b + 8);
		hja(b, result, newElement);
		return result;
	}

	internal unsafe static void* OperatorNew(uint nSize)
	{
		return @new(nSize);
	}

	/// <summary>
	/// Same advance-then-return pattern as DeviceWriteDataGetNext, but this returns the address of the node's data
	/// slot, so the caller can replace the stored pointer.
	/// </summary>
	internal unsafe static CObject** ObListGetNextSlot(CObList* b, __POSITION** rPosition)
	{
		CObList.CNode* ptr = (CObList.CNode*)*(int*)rPosition;
		if ((nint)ptr == 0)
		{
			AfxThrowInvalidArgException();
		}
		*(int*)rPosition = *(int*)ptr;
		return (CObject**)((byte*)ptr + 8);
	}

	/// <summary>
	/// Uses the same node layout as DeviceWriteDataGetNext: the next link is in the first word and
	/// the data is at offset 8. It throws on a null position.
	/// </summary>
	internal unsafe static CObject* ObListGetNext(CObList* b, __POSITION** rPosition)
	{
		CObList.CNode* ptr = (CObList.CNode*)*(int*)rPosition;
		if ((nint)ptr == 0)
		{
			AfxThrowInvalidArgException();
		}
		*(int*)rPosition = *(int*)ptr;
		return (CObject*)*(int*)((nint)ptr + 8);
	}

	internal unsafe static __POSITION* ObListGetHeadPosition(CObList* b)
	{
		return (__POSITION*)*(int*)((nint)b + 4);
	}

	internal unsafe static void OperatorDelete(void* p)
	{
		delete(p);
	}

	internal unsafe static void ckt(CObject* b)
	{
	}

	internal unsafe static CObject* cku(CObject* b)
	{
		return b;
	}

	internal unsafe static void cla(CDraggableBlock* b)
	{
	}

	/// <summary>
	/// Each of the three configuration types has its own int field. Any other type returns 0, and
	/// the matching setter stores nothing.
	/// </summary>
	internal unsafe static int DraggableBlockGetDirty(CDraggableBlock* b, ConfigurationTypeLegacy type)
	{
		int result = 0;
		switch (type)
		{
		case ConfigurationTypeLegacy.ConfigurationType_Static:
			result = *(int*)((nint)b + 120);
			break;
		case ConfigurationTypeLegacy.ConfigurationType_UA:
			result = *(int*)((nint)b + 116);
			break;
		case ConfigurationTypeLegacy.ConfigurationType_EventRecord:
			result = *(int*)((nint)b + 124);
			break;
		}
		return result;
	}

	internal unsafe static void DraggableBlockSetDirty(CDraggableBlock* b, ConfigurationTypeLegacy type, int dirty)
	{
		switch (type)
		{
		case ConfigurationTypeLegacy.ConfigurationType_Static:
			*(int*)((nint)b + 120) = dirty;
			break;
		case ConfigurationTypeLegacy.ConfigurationType_UA:
			*(int*)((nint)b + 116) = dirty;
			break;
		case ConfigurationTypeLegacy.ConfigurationType_EventRecord:
			*(int*)((nint)b + 124) = dirty;
			break;
		}
	}

	/// <summary>
	/// Selected flags for the three configuration types are at offsets 44, 40 and 48, so a new
	/// configuration type needs its own field and case.
	/// </summary>
	internal unsafe static int DraggableBlockGetSelected(CDraggableBlock* b, ConfigurationTypeLegacy type)
	{
		int result = 0;
		switch (type)
		{
		case ConfigurationTypeLegacy.ConfigurationType_Static:
			result = *(int*)((nint)b + 44);
			break;
		case ConfigurationTypeLegacy.ConfigurationType_UA:
			result = *(int*)((nint)b + 40);
			break;
		case ConfigurationTypeLegacy.ConfigurationType_EventRecord:
			result = *(int*)((nint)b + 48);
			break;
		}
		return result;
	}

	internal unsafe static void DraggableBlockSetSelected(CDraggableBlock* b, ConfigurationTypeLegacy type, int selected)
	{
		switch (type)
		{
		case ConfigurationTypeLegacy.ConfigurationType_Static:
			*(int*)((nint)b + 44) = selected;
			break;
		case ConfigurationTypeLegacy.ConfigurationType_UA:
			*(int*)((nint)b + 40) = selected;
			break;
		case ConfigurationTypeLegacy.ConfigurationType_EventRecord:
			*(int*)((nint)b + 48) = selected;
			break;
		}
	}

	/// <summary>
	/// Visible flags are at offsets 28, 32 and 36. Any other type reads 0.
	/// </summary>
	internal unsafe static int DraggableBlockGetVisible(CDraggableBlock* b, ConfigurationTypeLegacy type)
	{
		int result = 0;
		switch (type)
		{
		case ConfigurationTypeLegacy.ConfigurationType_Static:
			result = *(int*)((nint)b + 28);
			break;
		case ConfigurationTypeLegacy.ConfigurationType_UA:
			result = *(int*)((nint)b + 32);
			break;
		case ConfigurationTypeLegacy.ConfigurationType_EventRecord:
			result = *(int*)((nint)b + 36);
			break;
		}
		return result;
	}

	internal unsafe static void DraggableBlockSetVisible(CDraggableBlock* b, ConfigurationTypeLegacy type, int visible)
	{
		switch (type)
		{
		case ConfigurationTypeLegacy.ConfigurationType_Static:
			*(int*)((nint)b + 28) = visible;
			break;
		case ConfigurationTypeLegacy.ConfigurationType_UA:
			*(int*)((nint)b + 32) = visible;
			break;
		case ConfigurationTypeLegacy.ConfigurationType_EventRecord:
			*(int*)((nint)b + 36) = visible;
			break;
		}
	}

	internal unsafe static CSize* ConstructSize(CSize* b, int initCX, int initCY)
	{
		*(int*)b = initCX;
		*(int*)((nint)b + 4) = initCY;
		return b;
	}

	internal unsafe static CPoint* ConstructPoint(CPoint* b, int initX, int initY)
	{
		*(int*)b = initX;
		*(int*)((nint)b + 4) = initY;
		return b;
	}

	/// <summary>
	/// Zeros all four coordinates, giving a rect with left, top, right and bottom all 0.
	/// </summary>
	internal unsafe static CRect* ConstructEmptyRect(CRect* b)
	{
		*(int*)b = 0;
		*((int*)b + 1) = 0;
		*((int*)b + 2) = 0;
		*((int*)b + 3) = 0;
		return b;
	}

	internal unsafe static CSize* ConstructSize(CSize* b)
	{
		*(int*)b = 0;
		*(int*)((nint)b + 4) = 0;
		return b;
	}

	internal unsafe static CPoint* ConstructPoint(CPoint* b)
	{
		*(int*)b = 0;
		*(int*)((nint)b + 4) = 0;
		return b;
	}

	internal unsafe static long TimeGetTime(CTime* b)
	{
		return *(long*)b;
	}

	/// <summary>
	/// The memory-failure code becomes a memory exception, and every other code becomes an OLE
	/// exception carrying hr.
	/// </summary>
	internal static void AtlThrow(int hr)
	{
		if (hr == -2147024882)
		{
			AfxThrowMemoryException();
		}
		AfxThrowOleException(hr);
	}

	internal unsafe static short cls(CDeviceData* b)
	{
		return *(short*)((nint)b + 8);
	}

	/// <summary>
	/// Returns 0 when the handle at offset 4 has no target, so it can be called before data is
	/// attached.
	/// </summary>
	internal unsafe static uint DeviceDataGetStartAddress(CDeviceData* b)
	{
		CDeviceData* ptr = (CDeviceData*)((byte*)b + 4);
		if (DeviceReadDataRootGetTarget((GcRootDeviceReadData*)ptr) != null)
		{
			return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)ptr).StartAddress;
		}
		return 0u;
	}

	/// <summary>
	/// Like DeviceDataGetStartAddress, this yields 0 when there is no managed target.
	/// </summary>
	internal unsafe static int DeviceDataGetCount(CDeviceData* b)
	{
		CDeviceData* ptr = (CDeviceData*)((byte*)b + 4);
		if (DeviceReadDataRootGetTarget((GcRootDeviceReadData*)ptr) != null)
		{
			return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)ptr).Count;
		}
		return 0;
	}

	/// <summary>
	/// The read helpers check for no target. A root without a target makes the call on the null
	/// result fail.
	/// </summary>
	internal unsafe static byte DeviceDataReadByte(CDeviceData* b, int offset)
	{
		return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4)).ReadByte(offset);
	}

	internal unsafe static uint DeviceDataReadUInt32(CDeviceData* b, int offset)
	{
		return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4)).ReadUInt32(offset);
	}

	/// <summary>
	/// Any nonzero isLittleEndian selects little-endian.
	/// </summary>
	internal unsafe static uint DeviceDataReadUInt32(CDeviceData* b, int offset, int isLittleEndian)
	{
		bool flag = isLittleEndian != 0;
		return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4)).ReadUInt32(offset, flag);
	}

	internal unsafe static ushort DeviceDataReadUInt16(CDeviceData* b, int offset)
	{
		return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4)).ReadUInt16(offset);
	}

	internal unsafe static ushort DeviceDataReadUInt16(CDeviceData* b, int offset, int isLittleEndian)
	{
		bool flag = isLittleEndian != 0;
		return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4)).ReadUInt16(offset, flag);
	}

	internal unsafe static float DeviceDataReadSingle(CDeviceData* b, int offset)
	{
		return DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4)).ReadSingle(offset);
	}

	/// <summary>
	/// Appends the managed data held by the other object's root to this object's managed data. Both
	/// roots must have targets.
	/// </summary>
	internal unsafe static void DeviceDataAppend(CDeviceData* b, CDeviceData* data)
	{
		DeviceReadData deviceReadData = DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)((byte*)b + 4));
		deviceReadData.Append(DeviceReadDataRootGetTarget((GcRootDeviceReadData*)((byte*)data + 4)));
	}

	/// <summary>
	/// First stores the managed byte order as 1 or 0 at offset 12. It then copies Count bytes one
	/// at a time, so buffer must hold at least Count bytes. With a count of 0, only the flag is
	/// written.
	/// </summary>
	internal unsafe static void DeviceDataCopyBytes(CDeviceData* b, byte* buffer)
	{
		CDeviceData* ptr = (CDeviceData*)((byte*)b + 4);
		*(int*)((nint)b + 12) = (DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)ptr).IsLittleEndian ? 1 : 0);
		int count = DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)ptr).Count;
		int i = 0;
		if (0 < count)
		{
			do
			{
				*(byte*)(i + (nint)buffer) = DeviceReadDataRootOperatorArrow((GcRootDeviceReadData*)ptr).ReadByte(i);
				i++;
			}
			while (i < count);
		}
	}

	/// <summary>
	/// Uses the byte order cached by DeviceDataCopyBytes. For example, bytes 12 34 read as 0x3412 little-endian or
	/// 0x1234 big-endian.
	/// </summary>
	internal unsafe static ushort DeviceDataReadUInt16(CDeviceData* b, byte* buffer, int offset)
	{
		if (*(int*)((nint)b + 12) != 0)
		{
			return (ushort)(buffer[offset + 1] << 8 | buffer[offset]);
		}
		return (ushort)(buffer[offset + 1] | buffer[offset] << 8);
	}

	/// <summary>
	/// With the cached little-endian flag set, bytes 01 02 03 04 read as 0x04030201. Otherwise they
	/// read as 0x01020304.
	/// </summary>
	internal unsafe static uint DeviceDataReadUInt32(CDeviceData* b, byte* buffer, int offset)
	{
		if (*(int*)((nint)b + 12) != 0)
		{
			return (uint)(buffer[offset + 3] << 24 | buffer[offset + 2] << 16 | buffer[offset + 1] << 8 | buffer[offset]);
		}
		return (uint)(buffer[offset] << 24 | buffer[offset + 1] << 16 | buffer[offset + 2] << 8 | buffer[offset + 3]);
	}

	/// <summary>
	/// Stores a new GCHandle so native memory can keep the managed object alive. Each handle
	/// created here must be released once with FreeDeviceReadDataRoot.
	/// </summary>
	internal unsafe static GcRootDeviceReadData* ConstructDeviceReadDataRoot(GcRootDeviceReadData* b, DeviceReadData t)
	{
		IntPtr intPtr = (nint)GCHandle.Alloc(t);
		*(int*)b = (int)intPtr.ToPointer();
		return b;
	}

	/// <summary>
	/// Allocates a second, independent handle to the same managed object, so source and copy must
	/// each be freed once.
	/// </summary>
	[SpecialName]
	internal unsafe static GcRootDeviceReadData* ConstructDeviceReadDataRoot(GcRootDeviceReadData* b, GcRootDeviceReadData* r)
	{
		nint handleValue = new IntPtr(*(int*)r);
		IntPtr intPtr = (nint)GCHandle.Alloc(((GCHandle)handleValue).Target);
		*(int*)b = (int)intPtr.ToPointer();
		return b;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static void FreeDeviceReadDataRoot(GcRootDeviceReadData* b)
	{
		nint handleValue = new IntPtr(*(int*)b);
		((GCHandle)handleValue).Free();
		*(int*)b = 0;
	}

	[DebuggerStepThrough]
	[SecurityCritical]
	internal unsafe static GcRootDeviceReadData* AssignDeviceReadDataRoot(GcRootDeviceReadData* b, DeviceReadData t)
	{
		nint handleValue = new IntPtr(*(int*)b);
		GCHandle handle = (GCHandle)handleValue;
		handle.Target = t;
		return b;
	}

	[SecuritySafeCritical]
	internal unsafe static DeviceReadData DeviceReadDataRootGetTarget(GcRootDeviceReadData* b)
	{
		nint handleValue = new IntPtr(*(int*)b);
		return (DeviceReadData)((GCHandle)handleValue).Target;
	}

	/// <summary>
	/// Returns the same value as DeviceReadDataRootGetTarget; both are null when no target is set.
	/// </summary>
	[SecuritySafeCritical]
	internal unsafe static DeviceReadData DeviceReadDataRootOperatorArrow(GcRootDeviceReadData* b)
	{
		nint handleValue = new IntPtr(*(int*)b);
		return (DeviceReadData)((GCHandle)handleValue).Target;
	}

	internal unsafe static int DeviceWriteDataGetByteCount(CDeviceWriteData* b)
	{
		return *(int*)((nint)b + 32);
	}

	internal unsafe static ushort cms(CUserAreaCommentInfo* b)
	{
		return *(ushort*)((nint)b + 132);
	}

	internal unsafe static void cmt(CUserAreaCommentInfo* b, ushort value)
	{
		*(ushort*)((nint)b + 132) = value;
	}

	internal unsafe static CStringW* cmu(CUserAreaCommentInfo* b)
	{
		return (CStringW*)((byte*)b + 148);
	}

	/// <summary>
	/// The comment-info flag accessors ignore type, so all configuration types share one dirty, one
	/// selected and one visible field.
	/// </summary>
	internal unsafe static int UserAreaCommentInfoGetDirty(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type)
	{
		return *(int*)((nint)b + 172);
	}

	internal unsafe static void UserAreaCommentInfoSetDirty(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type, int dirty)
	{
		*(int*)((nint)b + 172) = dirty;
	}

	internal unsafe static int UserAreaCommentInfoGetSelected(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type)
	{
		return *(int*)((nint)b + 152);
	}

	internal unsafe static void UserAreaCommentInfoSetSelected(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type, int selected)
	{
		*(int*)((nint)b + 152) = selected;
	}

	internal unsafe static int UserAreaCommentInfoGetVisible(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type)
	{
		return *(int*)((nint)b + 156);
	}

	internal unsafe static void UserAreaCommentInfoSetVisible(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type, int visible)
	{
		*(int*)((nint)b + 156) = visible;
	}

	internal unsafe static void cnf(CUserAreaCommentInfo* b)
	{
		hje((CStringW*)((byte*)b + 148));
	}

	internal unsafe static __POSITION* UserAreaCommentInfoTableGetHeadPosition(CUserAreaCommentInfoTable* b)
	{
		return (__POSITION*)*(int*)((nint)b + 8);
	}

	internal unsafe static CUserAreaCommentInfo* UserAreaCommentInfoTableGetNext(CUserAreaCommentInfoTable* b, __POSITION** pos)
	{
		CObList.CNode* ptr = (CObList.CNode*)*(int*)pos;
		if ((nint)ptr == 0)
		{
			AfxThrowInvalidArgException();
		}
		*(int*)pos = *(int*)ptr;
		return (CUserAreaCommentInfo*)*(int*)((nint)ptr + 8);
	}

	/// <summary>
	/// Walks the source table's nodes and deep-copies each entry into a new 176-byte object through
	/// cmr. Each copy is then appended through cnl. The flag and finally release the raw block if
	/// the copy constructor throws.
	/// </summary>
	internal unsafe static void UserAreaCommentInfoTableAppendCopies(CUserAreaCommentInfoTable* b, CUserAreaCommentInfoTable* table)
	{
		for (__POSITION* ptr = (__POSITION*)*(int*)((nint)table + 8); (nint)ptr != 0; ptr = (__POSITION*)*(int*)ptr)
		{
			CObList.CNode* ptr2 = (CObList.CNode*)ptr;
			if ((nint)ptr == 0)
			{
				AfxThrowInvalidArgException();
			}
			CUserAreaCommentInfo* lpCommentInfo = (CUserAreaCommentInfo*)@new(176u);
			bool flag = false;
			CUserAreaCommentInfo* rObject;
			try
			{
				if ((nint)lpCommentInfo != 0)
				{
					rObject = cmr(lpCommentInfo, (CUserAreaCommentInfo*)*((int*)ptr2 + 2));
					flag = true;
				}
				else
				{
					rObject = null;
					flag = true;
				}
			}
			finally
			{
				if (!flag)
				{
					___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), lpCommentInfo);
				}
			}
			cnl(b, rObject);
		}
	}

	internal unsafe static void cnq(CUserAreaCommentInfoTable* b)
	{
		hjc((CObList*)((byte*)b + 4));
		*(int*)((nint)b + 32) = 0;
	}

	/// <summary>
	/// Each entry writes into the shared buffer in list order through cob, which also receives the
	/// address and maxAddress pointers. The first entry that reports 0 stops the walk and returns
	/// 0. An empty table returns 1.
	/// </summary>
	internal unsafe static int UserAreaCommentInfoTableWriteData(CUserAreaCommentInfoTable* b, CDeviceWriteData* buffer, uint* address, uint* maxAddress)
	{
		for (__POSITION* ptr = (__POSITION*)*(int*)((nint)b + 8); (nint)ptr != 0; ptr = (__POSITION*)*(int*)ptr)
		{
			CObList.CNode* ptr2 = (CObList.CNode*)ptr;
			if ((nint)ptr == 0)
			{
				AfxThrowInvalidArgException();
			}
			if (cob((CUserAreaCommentInfo*)*((int*)ptr2 + 2), buffer, address, maxAddress) == 0)
			{
				return 0;
			}
		}
		return 1;
	}

	internal unsafe static void UserAreaCommentInfoTableDraw(CUserAreaCommentInfoTable* b, CDC* pDC, DrawParams* @params)
	{
		__POSITION* ptr = (__POSITION*)*(int*)((nint)b + 8);
		if ((nint)ptr != 0)
		{
			do
			{
				CObList.CNode* ptr2 = (CObList.CNode*)ptr;
				if ((nint)ptr == 0)
				{
					AfxThrowInvalidArgException();
				}
				// The position is advanced before drawing, so UserAreaCommentInfoDraw never sees the iterator.
				ptr = (__POSITION*)*(int*)ptr;
				UserAreaCommentInfoDraw((CUserAreaCommentInfo*)*((int*)ptr2 + 2), pDC, @params);
			}
			while ((nint)ptr != 0);
		}
	}

	/// <summary>
	/// hkd turns the index into a node position. When no position comes back, the result is null
	/// instead of an exception.
	/// </summary>
	internal unsafe static CUserAreaCommentInfo* UserAreaCommentInfoTableGetAt(CUserAreaCommentInfoTable* b, int index)
	{
		__POSITION* ptr = hkd((CObList*)((byte*)b + 4), index);
		if ((nint)ptr != 0)
		{
			return (CUserAreaCommentInfo*)*(int*)((nint)ptr + 8);
		}
		return null;
	}

	/// <summary>
	/// Reads the count as a 16-bit value at offset 8. It returns that count only when byte 0 is 0,
	/// byte 1 is 1, and the count is between 1 and 526, the value cny returns. For example, header
	/// bytes 00 01 with a count of 600 give 0.
	/// </summary>
	internal unsafe static int cnw(CDeviceData* dataPtr)
	{
		int num = DeviceDataReadUInt16(dataPtr, 8);
		if (DeviceDataReadByte(dataPtr, 0) == 0 && DeviceDataReadByte(dataPtr, 1) == 1 && num > 0)
		{
			if (num <= 526)
			{
				return num;
			}
		}
		return 0;
	}

	internal static int cny()
	{
		return 526;
	}

	/// <summary>
	/// Only the ints at offsets 52 and 56 are set. The rest of the structure is left as it was.
	/// </summary>
	internal unsafe static DrawParams* cod(DrawParams* b)
	{
		*(int*)((nint)b + 52) = 0;
		*(int*)((nint)b + 56) = 0;
		return b;
	}

	/// <summary>
	/// The type and highlights arguments are ignored; drawing goes to the three-argument overload.
	/// </summary>
	internal unsafe static void UserAreaCommentInfoDraw(CUserAreaCommentInfo* b, ConfigurationTypeLegacy type, CDC* pDC, DrawParams* @params, CObList* highlights)
	{
		UserAreaCommentInfoDraw(b, pDC, @params);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool CStringEqual(CStringW* str1, CStringW* str2)
	{
		// Equal means hjq returned 0 when comparing str1 with the text of str2.
		return (byte)((hjq(str1, hiw((CSimpleStringW*)str2)) == 0) ? 1 : 0) != 0;
	}

	/// <summary>
	/// Writes a length prefix through AfxWriteStringLength, then the raw bytes with no terminator,
	/// so a reader must read the length first.
	/// </summary>
	internal unsafe static CArchive* ArchiveWriteStringA(CArchive* b, CStringA* str)
	{
		AfxWriteStringLength(b, (uint)hjr((CSimpleStringA*)str), 0);
		hjx(b, hjj((CSimpleStringA*)str), (uint)hjr((CSimpleStringA*)str));
		return b;
	}

	/// <summary>
	/// Buffers of up to 128 bytes use the inline storage right after the pointer slot. Larger ones
	/// are allocated from the heap, and DestroyTempBuffer frees only in that case.
	/// </summary>
	internal unsafe static CTempBufferA* ConstructTempBuffer(CTempBufferA* b, uint nElements)
	{
		*(int*)b = 0;
		uint num = 0u;
		ulong num2 = (ulong)nElements;
		if (num2 <= uint.MaxValue)
		{
			num = (uint)num2;
		}
		else
		{
			// 0x80070216 reports arithmetic overflow through AtlThrow, which throws.
			AtlThrow(-2147024362);
		}
		if (num > 128u)
		{
			TempBufferAllocateHeap(b, num);
		}
		else
		{
			*(int*)b = (int)((nint)b + 4);
		}
		return b;
	}

	/// <summary>
	/// A stored pointer equal to the inline address means no heap block was taken, so nothing is
	/// freed.
	/// </summary>
	internal unsafe static void DestroyTempBuffer(CTempBufferA* b)
	{
		nint num = (nint)b + 4;
		nint num2 = *(int*)b;
		if (!(num == num2))
		{
			TempBufferFreeHeap(b);
		}
	}

	internal unsafe static sbyte* TempBufferGetBuffer(CTempBufferA* b)
	{
		return (sbyte*)*(int*)b;
	}

	/// <summary>
	/// This variant sizes the buffer in 2-byte chars. For example, 64 chars need 128 bytes and fit
	/// inline, while 65 chars need 130 bytes and go to the heap. A product above uint.MaxValue
	/// throws the overflow code.
	/// </summary>
	internal unsafe static dd* ConstructTempBuffer(dd* b, uint nElements)
	{
		*(int*)b = 0;
		uint num = 0u;
		ulong num2 = (ulong)nElements * 2uL;
		if (num2 <= uint.MaxValue)
		{
			num = (uint)num2;
		}
		else
		{
			AtlThrow(-2147024362);
		}
		if (num > 128u)
		{
			TempBufferAllocateHeap(b, num);
		}
		else
		{
			*(int*)b = (int)((nint)b + 4);
		}
		return b;
	}

	internal unsafe static void DestroyTempBuffer(dd* b)
	{
		nint num = (nint)b + 4;
		nint num2 = *(int*)b;
		if (!(num == num2))
		{
			TempBufferFreeHeap(b);
		}
	}

	internal unsafe static char* TempBufferGetBuffer(dd* b)
	{
		return (char*)*(int*)b;
	}

	/// <summary>
	/// Same sizing as the constructor but without first clearing the pointer. It returns the
	/// address now stored, either inline or on the heap.
	/// </summary>
	internal unsafe static sbyte* TempBufferAllocate(CTempBufferA* b, uint nElements)
	{
		uint num = 0u;
		ulong num2 = (ulong)nElements;
		if (num2 <= uint.MaxValue)
		{
			num = (uint)num2;
		}
		else
		{
			AtlThrow(-2147024362);
		}
		if (num > 128u)
		{
			TempBufferAllocateHeap(b, num);
		}
		else
		{
			*(int*)b = (int)((nint)b + 4);
		}
		return (sbyte*)*(int*)b;
	}

	internal unsafe static void TempBufferFreeHeap(CTempBufferA* b)
	{
		free((void*)*(int*)b);
	}

	internal unsafe static char* TempBufferAllocate(dd* b, uint nElements)
	{
		uint num = 0u;
		ulong num2 = (ulong)nElements * 2uL;
		if (num2 <= uint.MaxValue)
		{
			num = (uint)num2;
		}
		else
		{
			AtlThrow(-2147024362);
		}
		if (num > 128u)
		{
			TempBufferAllocateHeap(b, num);
		}
		else
		{
			*(int*)b = (int)((nint)b + 4);
		}
		return (char*)*(int*)b;
	}

	internal unsafe static void TempBufferFreeHeap(dd* b)
	{
		free((void*)*(int*)b);
	}

	/// <summary>
	/// Takes a byte count directly, so no overflow check is needed. The same 128-byte limit chooses
	/// between inline and heap storage.
	/// </summary>
	internal unsafe static sbyte* TempBufferAllocateBytes(CTempBufferA* b, uint nBytes)
	{
		if (nBytes > 128u)
		{
			TempBufferAllocateHeap(b, nBytes);
		}
		else
		{
			*(int*)b = (int)((nint)b + 4);
		}
		return (sbyte*)*(int*)b;
	}

	internal unsafe static char* TempBufferAllocateBytes(dd* b, uint nBytes)
	{
		if (nBytes > 128u)
		{
			TempBufferAllocateHeap(b, nBytes);
		}
		else
		{
			*(int*)b = (int)((nint)b + 4);
		}
		return (char*)*(int*)b;
	}

	/// <summary>
	/// A malloc failure throws a memory exception through AtlThrow, so the stored pointer is never null.
	/// </summary>
	internal unsafe static void TempBufferAllocateHeap(CTempBufferA* b, uint nBytes)
	{
		sbyte* ptr = (sbyte*)malloc(nBytes);
		if ((nint)ptr == 0)
		{
			AtlThrow(-2147024882);
		}
		*(int*)b = (int)ptr;
	}

	internal unsafe static void TempBufferAllocateHeap(dd* b, uint nBytes)
	{
		char* ptr = (char*)malloc(nBytes);
		if ((nint)ptr == 0)
		{
			AtlThrow(-2147024882);
		}
		*(int*)b = (int)ptr;
	}

	internal unsafe static void* CrtAllocatorAllocate(uint nBytes)
	{
		return malloc(nBytes);
	}

	internal unsafe static void CrtAllocatorFree(void* p)
	{
		free(p);
	}

	/// <summary>
	/// Values that are zero or negative as an int pass through unchanged. Positive codes keep their
	/// low 16 bits and gain 0x80070000; for example, 5 becomes 0x80070005.
	/// </summary>
	internal static int HRESULT_FROM_WIN32(uint x)
	{
		uint num;
		if ((int)x <= 0)
		{
			num = x;
		}
		else
		{
			num = (x & 0xFFFF) | 0x80070000u;
		}
		return (int)num;
	}

	/// <summary>
	/// Multiplies in 64 bits so overflow can be detected. For example, 70000 × 70000 = 4.9e9
	/// exceeds uint.MaxValue, so the overflow code is returned and *piResult is left as it was. On
	/// success it stores the product and returns 0.
	/// </summary>
	internal unsafe static int AtlMultiply(uint* piResult, uint iLeft, uint iRight)
	{
		ulong num = (ulong)iLeft * (ulong)iRight;
		if (num > 4294967295uL)
		{
			return -2147024362;
		}
		*piResult = (uint)num;
		return 0;
	}

	/// <summary>
	/// Throwing version of AtlMultiply: an overflowing product raises the overflow code through
	/// AtlThrow instead of returning it.
	/// </summary>
	internal static uint AtlMultiplyThrow(uint tLeft, uint tRight)
	{
		ulong num = (ulong)tLeft * (ulong)tRight;
		uint result = 0u;
		ulong num2 = num;
		if (num2 <= uint.MaxValue)
		{
			result = (uint)num2;
		}
		else
		{
			AtlThrow(-2147024362);
		}
		return result;
	}

	internal unsafe static CPoint* RectTopLeft(CRect* b)
	{
		return (CPoint*)b;
	}

	/// <summary>
	/// Creates the pen and attaches it with hjy, returning hjy's result.
	/// </summary>
	internal unsafe static int PenCreate(CPen* b, int nPenStyle, int nWidth, uint crColor)
	{
		return hjy((CGdiObject*)b, (void*)CreatePen(nPenStyle, nWidth, crColor));
	}

	/// <summary>
	/// The rect is laid out as left, top, right, bottom, so the bottom-right point begins 8 bytes
	/// in.
	/// </summary>
	internal unsafe static CPoint* RectBottomRight(CRect* b)
	{
		return (CPoint*)((byte*)b + 8);
	}

	internal unsafe static CPoint* ibs(CRect* b)
	{
		return (CPoint*)b;
	}

	internal unsafe static void RectInflateRect(CRect* b, int x, int y)
	{
		InflateRect((tagRECT*)b, x, y);
	}

	internal unsafe static void RectOffsetRect(CRect* b, int x, int y)
	{
		OffsetRect((tagRECT*)b, x, y);
	}

	/// <summary>
	/// Grows each side by its own amount. For example, a rect of (10,10,20,20) inflated by 1,2,3,4
	/// becomes (9,8,23,24).
	/// </summary>
	internal unsafe static void RectInflateRect(CRect* c, int l, int t, int r, int b)
	{
		*(int*)c = *(int*)c - l;
		*((int*)c + 1) = *((int*)c + 1) - t;
		*((int*)c + 2) = *((int*)c + 2) + r;
		*((int*)c + 3) = *((int*)c + 3) + b;
	}

	internal unsafe static int DrawText(HDC__* hdc, char* lpchText, int cchText, tagRECT* lprc, uint format)
	{
		return DrawTextW(hdc, lpchText, cchText, lprc, format);
	}

	/// <summary>
	/// A short read raises an archive exception with cause 3 instead of returning partial data.
	/// </summary>
	internal unsafe static void ArchiveEnsureRead(CArchive* b, void* lpBuf, uint nCount)
	{
		if (hka(b, lpBuf, nCount) != nCount)
		{
			AfxThrowArchiveException(3, 0);
		}
	}

	/// <summary>
	/// A point is read as 8 raw bytes, two 32-bit coordinates, with the same short-read check as
	/// ArchiveEnsureRead.
	/// </summary>
	internal unsafe static CArchive* ArchiveReadPoint(CArchive* ar, tagPOINT* point)
	{
		if (hka(ar, point, 8u) != 8u)
		{
			AfxThrowArchiveException(3, 0);
		}
		return ar;
	}

	internal unsafe static int FontCreateIndirect(CFont* b, tagLOGFONTW* lpLogFont)
	{
		return hjy((CGdiObject*)b, (void*)CreateFontIndirectW(lpLogFont));
	}

	internal unsafe static int DcIsPrinting(CDC* b)
	{
		return *(int*)((nint)b + 12);
	}

	internal unsafe static int RectPtInRect(CRect* b, tagPOINT point)
	{
		return PtInRect((tagRECT*)b, point);
	}

	/// <summary>
	/// Width is right minus left and height is bottom minus top. For example, (10,20,40,60) gives a
	/// size of 30 by 40.
	/// </summary>
	internal unsafe static CSize* RectSize(CRect* b, CSize* c)
	{
		*(int*)c = *((int*)b + 2) - *(int*)b;
		*((int*)c + 1) = *((int*)b + 3) - *((int*)b + 1);
		return c;
	}

	internal unsafe static int ByteArrayGetCount(CByteArray* b)
	{
		return *(int*)((nint)b + 8);
	}

	/// <summary>
	/// Bit 0 of the mode flags marks a loading archive. ArchiveIsStoring returns its inverse, the storing case.
	/// </summary>
	internal unsafe static int ArchiveIsLoading(CArchive* b)
	{
		return *(int*)((nint)b + 24) & 1;
	}

	internal unsafe static CArchive* ArchiveReadInt(CArchive* b, int* i)
	{
		return cqe(b, i);
	}

	internal unsafe static int ArchiveIsStoring(CArchive* b)
	{
		return ~*(int*)((nint)b + 24) & 1;
	}

	internal unsafe static CObject** ObListGetAtSlot(CObList* b, __POSITION* position)
	{
		if ((nint)position == 0)
		{
			AfxThrowInvalidArgException();
		}
		return (CObject**)((byte*)position + 8);
	}

	/// <summary>
	/// ObListGetCount and ObListGetSize read the same field at offset 12 and always agree.
	/// </summary>
	internal unsafe static int ObListGetCount(CObList* b)
	{
		return *(int*)((nint)b + 12);
	}

	internal unsafe static int ObListGetSize(CObList* b)
	{
		return *(int*)((nint)b + 12);
	}

	internal unsafe static uint AddressListEntryGetStartAddress(CAddressListEntry* b)
	{
		return (uint)(*(int*)((nint)b + 8));
	}

	internal unsafe static uint AddressListEntryGetEndAddress(CAddressListEntry* b)
	{
		return (uint)(*(int*)((nint)b + 12));
	}

	internal unsafe static int AddressListGetCount(CAddressList* b)
	{
		return *(int*)((nint)b + 12);
	}

	internal unsafe static uint NumberIOGetInteger(CNumberIO* b)
	{
		return (uint)(*(int*)((nint)b + 4));
	}

	internal unsafe static float NumberIOGetNumber(CNumberIO* b)
	{
		return *(float*)((nint)b + 8);
	}

	/// <summary>
	/// Copies only the integer at offset 4 and the float at offset 8. Any other fields of the
	/// target keep their values.
	/// </summary>
	internal unsafe static CNumberIO* AssignNumberIO(CNumberIO* b, CNumberIO* other)
	{
		*(int*)((nint)b + 4) = *(int*)((nint)other + 4);
		*(float*)((nint)b + 8) = *(float*)((nint)other + 8);
		return b;
	}

	internal unsafe static BlockIODataType ProgramBlockIOGetDataType(CProgramBlockIO* b)
	{
		return (BlockIODataType)(*(int*)((nint)b + 36));
	}
}
