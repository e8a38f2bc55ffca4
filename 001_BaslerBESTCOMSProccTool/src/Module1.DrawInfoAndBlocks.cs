/*
 * Helpers that work on raw object pointers for a state dialog, symbol tables, time values,
 * device-data records, drawing info, logic blocks and event records, reaching every field as a
 * fixed byte offset from the object pointer. The state dialog keeps its first-group state at 2404,
 * its second-group state at 2408, a selection index at 2392, a pending flag at 2388 and an
 * identifier at 2400. Its refresh methods read these values, and its set-state methods store a
 * state before refreshing. Several block helpers write the same event-record offsets that the
 * event setters write, so one layout is shared across methods.
 */
using System;
using System.Runtime.InteropServices;
using ATL;

internal partial class Module1
{
	/// <summary>
	/// Maps a stored state index to a ControllerState: 0 gives 7, 1 through 5 give 2 through 6, and
	/// anything else, including negative values, gives 1. It is the inverse of StateDlgControllerStateToIndex for states 2 to
	/// 7.
	/// </summary>
	internal unsafe static ControllerState StateDlgIndexToControllerState(CStateDlg* b, int stateValue)
	{
		switch (stateValue)
		{
			case 0:
				return (ControllerState)7;
			case 1:
				return (ControllerState)2;
			case 2:
				return (ControllerState)3;
			case 3:
				return (ControllerState)4;
			case 4:
				return (ControllerState)5;
			case 5:
				return (ControllerState)6;
			default:
				return (ControllerState)1;
		}
	}

	/// <summary>
	/// Inverse of StateDlgIndexToControllerState: states 2 to 6 map to indices 1 to 5 and state 7 maps to 0. State 1 and any
	/// other value yield -1, so callers must treat -1 as "no index".
	/// </summary>
	internal unsafe static int StateDlgControllerStateToIndex(CStateDlg* b, ControllerState state)
	{
		// Subtracting 2 first lets the table start at zero. State 5 becomes 3 and returns index 4,
		// while state 1 becomes -1 and, like any value past 5, falls to the default.
		return ((int)state - 2) switch
		{
			0 => 1, 
			1 => 2, 
			2 => 3, 
			3 => 4, 
			4 => 5, 
			5 => 0, 
			_ => -1, 
		};
	}

	internal unsafe static void StateDlgRefreshFirstGroup(CStateDlg* b)
	{
		int num;
		int num2;
		int num3;
		int num4;
		int num5;
		int num6;
		int num7;
		int num8;
		int num9;
		int num10;
		int num11;
		int num12;
		// Each of the five controls at offsets 412, 1416, 1564, 1712 and 1860 is paired with one
		// state from 1 to 5. A control gets 5 only when the state at 2404 equals its number and 0
		// otherwise, so at most one of them gets 5.
		if (*(int*)((nint)b + 2404) != 1)
		{
			num = 0;
		}
		else
		{
			num = 5;
		}
		hqt((CWnd*)((nint)b + 412), num);
		if (*(int*)((nint)b + 2404) != 2)
		{
			num2 = 0;
		}
		else
		{
			num2 = 5;
		}
		hqt((CWnd*)((nint)b + 1416), num2);
		if (*(int*)((nint)b + 2404) != 3)
		{
			num3 = 0;
		}
		else
		{
			num3 = 5;
		}
		hqt((CWnd*)((nint)b + 1564), num3);
		if (*(int*)((nint)b + 2404) != 4)
		{
			num4 = 0;
		}
		else
		{
			num4 = 5;
		}
		hqt((CWnd*)((nint)b + 1712), num4);
		if (*(int*)((nint)b + 2404) != 5)
		{
			num5 = 0;
		}
		else
		{
			num5 = 5;
		}
		hqt((CWnd*)((nint)b + 1860), num5);
		// In state 6, items 1035 to 1040 get fixed values and the control at 2008 gets 5. The same
		// items are set again at the end of the method from the same state, so those later calls
		// hold the values that remain.
		if (*(int*)((nint)b + 2404) == 6)
		{
			hpi(hqu((CWnd*)b, 1040), 0);
			hpi(hqu((CWnd*)b, 1035), 0);
			hpi(hqu((CWnd*)b, 1036), 0);
			hpi(hqu((CWnd*)b, 1037), 0);
			hpi(hqu((CWnd*)b, 1038), 0);
			hpi(hqu((CWnd*)b, 1039), 1);
			hqt((CWnd*)((nint)b + 2008), 5);
		}
		else
		{
			// In every state other than 6, hph gets 1 before the selection is checked. It gets 0
			// again below only when the control at 2272 is given 0.
			hph((CWnd*)b, 1);
			switch (*(int*)((nint)b + 2392))
			{
				// A stored selection of 5 is replaced by the index of the current state, using the
				// same mapping as StateDlgControllerStateToIndex. A state outside 2 to 7 leaves -1 here.
				case 5:
					*(int*)((nint)b + 2392) = (*(int*)((nint)b + 2404) - 2) switch
					{
						0 => 1, 
						1 => 2, 
						2 => 3, 
						3 => 4, 
						4 => 5, 
						5 => 0, 
						_ => -1, 
					};
					break;
			}
			hqt((CWnd*)((nint)b + 2008), 0);
		}
		// The control at 2272 is enabled only when the state is 3 and the selection is index 2. In
		// every other case it is disabled and the pending flag at 2388 is reset, so StateDlgSendStateRequest cannot act
		// on a stale request.
		if (*(int*)((nint)b + 2404) == 3 && *(int*)((nint)b + 2392) == 2)
		{
			hpi((CWnd*)((nint)b + 2272), 1);
		}
		else
		{
			hpi((CWnd*)((nint)b + 2272), 0);
			*(int*)((nint)b + 2388) = 0;
			hph((CWnd*)b, 0);
		}
		// From here each item's value depends only on the state. The control at 148 gets 0 and
		// item 1035 gets 1 only in state 2. Items 1036 to 1038 and 1040 get 1 in every state but
		// 6, and item 1039 gets 1 only in state 6. For example, state 2 gives 148 a 0, 1035 a 1
		// and 1039 a 0.
		if (*(int*)((nint)b + 2404) != 2)
		{
			num6 = 1;
		}
		else
		{
			num6 = 0;
		}
		hpi((CWnd*)((nint)b + 148), num6);
		if (*(int*)((nint)b + 2404) != 2)
		{
			num7 = 0;
		}
		else
		{
			num7 = 1;
		}
		hpi(hqu((CWnd*)b, 1035), num7);
		if (*(int*)((nint)b + 2404) != 6)
		{
			num8 = 1;
		}
		else
		{
			num8 = 0;
		}
		hpi(hqu((CWnd*)b, 1040), num8);
		if (*(int*)((nint)b + 2404) != 6)
		{
			num9 = 1;
		}
		else
		{
			num9 = 0;
		}
		hpi(hqu((CWnd*)b, 1036), num9);
		if (*(int*)((nint)b + 2404) != 6)
		{
			num10 = 1;
		}
		else
		{
			num10 = 0;
		}
		hpi(hqu((CWnd*)b, 1037), num10);
		if (*(int*)((nint)b + 2404) != 6)
		{
			num11 = 1;
		}
		else
		{
			num11 = 0;
		}
		hpi(hqu((CWnd*)b, 1038), num11);
		if (*(int*)((nint)b + 2404) != 6)
		{
			num12 = 0;
		}
		else
		{
			num12 = 1;
		}
		hpi(hqu((CWnd*)b, 1039), num12);
	}

	/// <summary>
	/// The state is stored before StateDlgRefreshFirstGroup runs because StateDlgRefreshFirstGroup reads it from offset 2404. The two address
	/// bytes are kept in order at 2396 and then 2397.
	/// </summary>
	internal unsafe static void StateDlgSetFirstGroupState(CStateDlg* b, ControllerState newState, byte address1, byte address2)
	{
		*(int*)((nint)b + 2404) = (int)newState;
		StateDlgRefreshFirstGroup(b);
		*(byte*)((nint)b + 2396) = address1;
		*(byte*)((nint)b + 2397) = address2;
		// hph gets 0 after the addresses are stored, following any call with 1 made during the
		// refresh.
		hph((CWnd*)b, 0);
	}

	internal unsafe static void StateDlgRefreshSecondGroup(CStateDlg* b)
	{
		int num;
		// The state at 2408 picks which control gets 5. States 1, 7, 2, 3 and 4 each match one
		// control, and states 5 and 6 share the control at 1120. Unlike the first group, state 7
		// has its own control here.
		if (*(int*)((nint)b + 2408) != 1)
		{
			num = 0;
		}
		else
		{
			num = 5;
		}
		hqt((CWnd*)((nint)b + 264), num);
		if (*(int*)((nint)b + 2408) != 7)
		{
			num = 0;
		}
		else
		{
			num = 5;
		}
		hqt((CWnd*)((nint)b + 1268), num);
		if (*(int*)((nint)b + 2408) != 2)
		{
			num = 0;
		}
		else
		{
			num = 5;
		}
		hqt((CWnd*)((nint)b + 676), num);
		if (*(int*)((nint)b + 2408) != 3)
		{
			num = 0;
		}
		else
		{
			num = 5;
		}
		hqt((CWnd*)((nint)b + 824), num);
		if (*(int*)((nint)b + 2408) != 4)
		{
			num = 0;
		}
		else
		{
			num = 5;
		}
		hqt((CWnd*)((nint)b + 972), num);
		switch (*(int*)((nint)b + 2408))
		{
			default:
				num = 0;
				break;
			case 5:
			case 6:
				num = 5;
				break;
		}
		hqt((CWnd*)((nint)b + 1120), num);
	}

	/// <summary>
	/// Mirrors StateDlgSetFirstGroupState for the second group, but the address bytes are stored swapped: address1 goes to
	/// 2399 and address2 to 2398.
	/// </summary>
	internal unsafe static void StateDlgSetSecondGroupState(CStateDlg* b, ControllerState newState, byte address1, byte address2)
	{
		*(int*)((nint)b + 2408) = (int)newState;
		StateDlgRefreshSecondGroup(b);
		*(byte*)((nint)b + 2399) = address1;
		*(byte*)((nint)b + 2398) = address2;
		hph((CWnd*)b, 0);
	}

	internal unsafe static void StateDlgSendStateRequest(CStateDlg* b)
	{
		hph((CWnd*)b, 1);
		// The selection index becomes a state through the same table as
		// StateDlgIndexToControllerState, so index 0 gives 7 and out-of-range values give 1.
		int num = *(int*)((nint)b + 2392);
		ControllerState controllerState = num switch
		{
			0 => (ControllerState)7, 
			1 => (ControllerState)2, 
			2 => (ControllerState)3, 
			3 => (ControllerState)4, 
			4 => (ControllerState)5, 
			5 => (ControllerState)6, 
			_ => (ControllerState)1, 
		};
		// When the pending flag at 2388 is set, the selection is not used. dpo is checked for the
		// identifier at 2400 and dqz runs if it returns nonzero, then the result of dpn with 1 is
		// reported through AdminDocNotifyStateChanged. Clearing the flag makes the next call take
		// the other branch.
		if (*(int*)((nint)b + 2388) != 0)
		{
			if (dpo(*(int*)((nint)b + 2400)) != 0)
			{
				dqz(*(int*)((nint)b + 2400), 0, 0, 0);
			}
			AdminDocNotifyStateChanged(*(int*)((nint)b + 2400), dpn(*(int*)((nint)b + 2400), 1, 0, 0, 0));
			*(int*)((nint)b + 2388) = 0;
			hph((CWnd*)b, 0);
			ghl(b);
		}
		else
		{
			num = *(int*)((nint)b + 2404);
			// A request goes out only for a real change. With current state 3, selection 4 asks to
			// go from 3 to 5, while selection 2 (state 3) or selection 0 (state 7) sends nothing.
			if (num != (int)controllerState && controllerState != (ControllerState)7)
			{
				AdminDocNotifyStateChanged(*(int*)((nint)b + 2400), AdminDocRequestControllerState(*(int*)((nint)b + 2400), (ControllerState)num, controllerState));
			}
		}
	}

	internal unsafe static void ghv(CStateDlg* b)
	{
		// Calls dpn for the identifier at 2400 with 0 as its second argument, where
		// StateDlgSendStateRequest passes 1, and drops the result.
		dpn(*(int*)((nint)b + 2400), 0, 0, 0, 0);
	}

	internal unsafe static int ButtonGetCheck(CButton* b)
	{
		// Sends message 240 to the handle stored at offset 32 and returns the reply unchanged.
		return SendMessageW(*(int*)((nint)b + 32), 240u, 0u, 0);
	}

	internal unsafe static CRuntimeClass* ghy()
	{
		return hot();
	}

	internal unsafe static CSymbols* AssignSymbols(CSymbols* b, CSymbols* other)
	{
		// All three parallel arrays of b are emptied first with the range 0 to -1 and then filled
		// from other, so b ends with exactly the entries of other. Names sit at 4, descriptions at
		// 24 and types at 44.
		how((CStringArray*)((nint)b + 4), 0, -1);
		how((CStringArray*)((nint)b + 24), 0, -1);
		hnn((CDWordArray*)((nint)b + 44), 0, -1);
		CStringArray* obj = (CStringArray*)((nint)b + 4);
		hqj(obj, (CStringArray*)((nint)other + 4));
		CStringArray* obj2 = (CStringArray*)((nint)b + 24);
		CStringArray* param = (CStringArray*)((nint)other + 24);
		hqj(obj2, param);
		CDWordArray* param2 = (CDWordArray*)((nint)b + 44);
		CDWordArray* param3 = (CDWordArray*)((nint)other + 44);
		hoy(param2, param3);
		return b;
	}

	internal unsafe static int SymbolsAdd(CSymbols* b, CStringW* name, CStringW* description, SymbolType type)
	{
		// Each array is appended at its own count, read from offset 8 of the array as
		// StringArrayGetCount does. The returned index is the type array's count before the
		// append, so with three symbols the new one gets 3.
		hnj((CStringArray*)((nint)b + 4), *(int*)((nint)b + 4 + 8), name);
		hnj((CStringArray*)((nint)b + 24), *(int*)((nint)b + 24 + 8), description);
		CDWordArray* ptr = (CDWordArray*)((nint)b + 44);
		int num = *(int*)((nint)ptr + 8);
		hoo(ptr, num, (uint)type);
		return num;
	}

	internal unsafe static void RectDeflateRect(CRect* b, int x, int y)
	{
		// Negating both values turns inflation into deflation. Deflating by 2 and 3 moves left and
		// right in by 2 and top and bottom in by 3.
		InflateRect((tagRECT*)b, -x, -y);
	}

	/// <summary>
	/// Averages left and right (offsets 0 and 8) and top and bottom (4 and 12) with integer
	/// division, which truncates toward zero. Left 1 and right 4 give x = 2, and left -3 and right
	/// 0 give -1.
	/// </summary>
	internal unsafe static CPoint* RectCenterPoint(CRect* b, CPoint* c)
	{
		*(int*)c = (*(int*)((nint)b + 8) + *(int*)b) / 2;
		*(int*)((nint)c + 4) = (*(int*)((nint)b + 12) + *(int*)((nint)b + 4)) / 2;
		return c;
	}

	internal unsafe static int DcEllipse(CDC* b, tagRECT* lpRect)
	{
		// Passes the device-context handle at offset 4 and the four rectangle values in left, top,
		// right, bottom order.
		return Ellipse(*(int*)((nint)b + 4), *(int*)lpRect, *(int*)((nint)lpRect + 4), *(int*)((nint)lpRect + 8), *(int*)((nint)lpRect + 12));
	}

	internal unsafe static CWnd* DcGetWindow(CDC* b)
	{
		return hqv(WindowFromDC(*(int*)((nint)b + 4)));
	}

	internal unsafe static int StringArrayGetCount(CStringArray* b)
	{
		// The count lives at offset 8 of the array, the same slot SymbolsAdd and UserDefsAdd read
		// to find the append position.
		return *(int*)((nint)b + 8);
	}

	internal unsafe static CTimeMSec* ConstructCTimeMSec(CTimeMSec* b)
	{
		*(double*)b = 0.0;
		*(int*)((nint)b + 8) = 0;
		return b;
	}

	internal unsafe static CTimeMSec* ConstructCTimeMSec(CTimeMSec* b, double dtSrc, uint milliseconds)
	{
		*(double*)b = dtSrc;
		*(int*)((nint)b + 8) = 0;
		*(int*)((nint)b + 12) = (int)milliseconds;
		// Milliseconds above 999 are reset rather than clamped, so 1500 stores 0 while 999 stays
		// 999.
		if (milliseconds > 999)
		{
			*(int*)((nint)b + 12) = 0;
		}
		return b;
	}

	internal static int IsDateNumber([MarshalAs(UnmanagedType.U2)] char c)
	{
		// Adding 65488 and wrapping to 16 bits subtracts 48. Only characters '0' to '9' (codes 48
		// to 57) land on 0 to 9 and return 1. Every other character, including those below '0',
		// wraps to a large value and returns 0.
		return (ushort)(c + 65488) switch
		{
			0 => 1, 
			1 => 1, 
			2 => 1, 
			3 => 1, 
			4 => 1, 
			5 => 1, 
			6 => 1, 
			7 => 1, 
			8 => 1, 
			9 => 1, 
			_ => 0, 
		};
	}

	internal unsafe static double TimeMSecGetDate(CTimeMSec* b)
	{
		return *(double*)b;
	}

	internal unsafe static void TimeMSecSetMilliseconds(CTimeMSec* b, uint* milliseconds)
	{
		uint num = *milliseconds;
		// Uses the same bound as the constructor: values of 1000 or more store 0 instead of the
		// given value.
		if (num < 1000u)
		{
			*(uint*)((nint)b + 12) = num;
		}
		else
		{
			*(int*)((nint)b + 12) = 0;
		}
	}

	internal unsafe static COleDateTime* ConstructOleDateTime(COleDateTime* b, double dtSrc)
	{
		*(double*)b = dtSrc;
		*(int*)((nint)b + 8) = 0;
		return b;
	}

	internal unsafe static COleDateTime* ConstructOleDateTime(COleDateTime* b)
	{
		*(double*)b = 0.0;
		*(int*)((nint)b + 8) = 0;
		return b;
	}

	internal unsafe static void UserAreaBlockInfoDestroy(CUserAreaBlockInfo* b)
	{
		hje((CStringW*)((nint)b + 8));
	}

	internal unsafe static void UserAreaInputInfoDestroy(CUserAreaInputInfo* b)
	{
		hje((CStringW*)((nint)b + 12));
	}

	internal unsafe static void UserAreaOutputInfoDestroy(CUserAreaOutputInfo* b)
	{
		hje((CStringW*)((nint)b + 8));
	}

	internal unsafe static int gji(CDeviceData* dataPtr)
	{
		// The record is accepted only if byte 0 is 8 and the 16-bit value at position 3 plus 5
		// lies between 1 and 208, the limit gjj returns. Otherwise the result is 0. A stored 100
		// gives 105, while 204 gives 209 and is refused.
		int num = DeviceDataReadUInt16(dataPtr, 3) + 5;
		if (DeviceDataReadByte(dataPtr, 0) == 8 && num > 0 && num <= 208)
		{
			return num;
		}
		return 0;
	}

	internal static int gjj()
	{
		return 208;
	}

	internal unsafe static int gjn(CDeviceData* dataPtr)
	{
		// Uses the same test as gji with a different layout. Byte 0 must be 16, the 16-bit value
		// is read at position 4, and 6 is added, up to the 210 that gjo returns. A stored 204
		// gives 210 and is accepted.
		int num = DeviceDataReadUInt16(dataPtr, 4) + 6;
		if (DeviceDataReadByte(dataPtr, 0) == 16 && num > 0 && num <= 210)
		{
			return num;
		}
		return 0;
	}

	internal static int gjo()
	{
		return 210;
	}

	internal unsafe static int gjs(CDeviceData* dataPtr)
	{
		// Matches gjn except that byte 0 must be 32.
		int num = DeviceDataReadUInt16(dataPtr, 4) + 6;
		if (DeviceDataReadByte(dataPtr, 0) == 32 && num > 0 && num <= 210)
		{
			return num;
		}
		return 0;
	}

	internal static int gjt()
	{
		return 210;
	}

	internal unsafe static int gjz(CDeviceData* dataPtr)
	{
		// When the value-2 bit of byte 0 is set, the result is 1 only if its value-1 bit is clear
		// and byte 1 is zero. Otherwise the value-4 bit must be set and none of the bits in 0x4B
		// may be. For example, 0x02 with byte 1 zero gives 1, 0x03 gives 0, 0x04 gives 1 and 0x0C
		// gives 0.
		if ((DeviceDataReadByte(dataPtr, 0) & 2) != 0)
		{
			if ((DeviceDataReadByte(dataPtr, 0) & 1) != 0 || DeviceDataReadByte(dataPtr, 1) != 0)
			{
				return 0;
			}
			return 1;
		}
		if ((DeviceDataReadByte(dataPtr, 0) & 4) != 0 && (DeviceDataReadByte(dataPtr, 0) & 0x4B) == 0)
		{
			return 1;
		}
		return 0;
	}

	internal unsafe static CRuntimeClass* gkh()
	{
		return hot();
	}

	internal unsafe static CRuntimeClass* gkn()
	{
		return hot();
	}

	internal unsafe static int UserDefsAdd(CUserDefs* b, CUserDefsEntry* def)
	{
		CWordArray* param = (CWordArray*)((nint)b + 24);
		// A zero is appended to the word array at 24 for each definition, so it grows in step with
		// the object array at 4. The returned index is the object array's count before the append,
		// the same count UserDefsCount reads at offset 12.
		hkp(param, *(int*)((nint)b + 24 + 8), 0);
		CObArray* ptr = (CObArray*)((nint)b + 4);
		int num = *(int*)((nint)ptr + 8);
		hnm(ptr, num, (CObject*)def);
		return num;
	}

	internal unsafe static int UserDefsCount(CUserDefs* b)
	{
		return *(int*)((nint)b + 12);
	}

	internal unsafe static CViewCommandState* glh(CViewCommandState* b, uint flags, CPoint point)
	{
		return b;
	}

	internal unsafe static CViewCommandState* gli(CViewCommandState* b, uint flags, CPoint point)
	{
		// Sets the cursor from the handle at offset 12 and ignores the flags and point. The
		// sibling handlers do nothing but return b.
		SetCursor(*(int*)((nint)b + 12));
		return b;
	}

	internal unsafe static CViewCommandState* glj(CViewCommandState* b, uint flags, CPoint point)
	{
		return b;
	}

	internal unsafe static CViewCommandState* glk(CViewCommandState* b, uint flags, CPoint point)
	{
		return b;
	}

	internal unsafe static CViewCommandState* gll(CViewCommandState* b, uint flags, CPoint point)
	{
		return b;
	}

	internal unsafe static int glt(CConnectionInfo* b)
	{
		return *(int*)((nint)b + 8);
	}

	internal unsafe static int glu(CConnectionInfo* b)
	{
		return *(int*)((nint)b + 12);
	}

	internal unsafe static CDC* DrawInfoGetDC(CDrawInfo* b)
	{
		return *(CDC**)((nint)b + 4);
	}

	internal unsafe static CPoint* glw(CDrawInfo* b)
	{
		return (CPoint*)((nint)b + 8);
	}

	internal unsafe static CStringW* glx(CDrawInfo* b)
	{
		return (CStringW*)((nint)b + 16);
	}

	internal unsafe static CStringW* gly(CDrawInfo* b)
	{
		return (CStringW*)((nint)b + 20);
	}

	internal unsafe static int glz(CDrawInfo* b)
	{
		return *(int*)((nint)b + 24);
	}

	internal unsafe static int gma(CDrawInfo* b)
	{
		return *(int*)((nint)b + 28);
	}

	internal unsafe static int gmb(CDrawInfo* b)
	{
		return *(int*)((nint)b + 32);
	}

	internal unsafe static int gmc(CDrawInfo* b)
	{
		return *(int*)((nint)b + 36);
	}

	internal unsafe static int gmd(CDrawInfo* b)
	{
		return *(int*)((nint)b + 48);
	}

	/// <summary>
	/// Returns a pointer into the structure, not a copy, so writing through it changes b. The same
	/// holds for gmg through gmj and for glw, glx and gly.
	/// </summary>
	internal unsafe static CPoint* gmf(CDrawInfo* b)
	{
		return (CPoint*)((nint)b + 160);
	}

	internal unsafe static CSize* gmg(CDrawInfo* b)
	{
		return (CSize*)((nint)b + 168);
	}

	internal unsafe static CSize* gmh(CDrawInfo* b)
	{
		return (CSize*)((nint)b + 176);
	}

	internal unsafe static CSize* gmi(CDrawInfo* b)
	{
		return (CSize*)((nint)b + 192);
	}

	internal unsafe static CSize* gmj(CDrawInfo* b)
	{
		return (CSize*)((nint)b + 200);
	}

	internal unsafe static int gmk(CDrawInfo* b)
	{
		return *(int*)((nint)b + 244);
	}

	internal unsafe static int gml(CDrawInfo* b)
	{
		return *(int*)((nint)b + 228);
	}

	internal unsafe static int gmo(CDrawInfo* b)
	{
		return *(int*)((nint)b + 248);
	}

	internal unsafe static int gmp(CDrawInfo* b)
	{
		return *(int*)((nint)b + 252);
	}

	internal unsafe static int gmr(CDrawInfo* b)
	{
		return *(int*)((nint)b + 52);
	}

	/// <summary>
	/// These size values are constants that ignore b: width 171, both lengths 54 and size 60.
	/// </summary>
	internal unsafe static void AndBlockGetBlockWidth(CAndBlock* b, int* blockWidth)
	{
		*blockWidth = 171;
	}

	internal unsafe static void gnq(CAndBlock* b, int* length)
	{
		*length = 54;
	}

	internal unsafe static void gnr(CAndBlock* b, int* length)
	{
		*length = 54;
	}

	internal unsafe static void AndBlockGetFontHeight(CAndBlock* b, int* fontHeight)
	{
		*fontHeight = -16;
	}

	internal unsafe static void gnt(CAndBlock* b, int* size)
	{
		*size = 60;
	}

	/// <summary>
	/// goa and gob return fixed answers, 1 and 0, without reading b or info.
	/// </summary>
	internal unsafe static int goa(CAndBlock* b, int* info)
	{
		return 1;
	}

	internal unsafe static int gob(CAndBlock* b, int* info)
	{
		return 0;
	}

	internal unsafe static int DcFillRgn(CDC* b, CRgn* pRgn, CBrush* pBrush)
	{
		// A null region or brush object is passed on as a null handle instead of being
		// dereferenced. Each object's handle is read at its offset 4.
		void* ptr = (pRgn != null) ? *(void**)((nint)pRgn + 4) : null;
		void* ptr2 = (pBrush != null) ? *(void**)((nint)pBrush + 4) : null;
		return FillRgn(*(int*)((nint)b + 4), (HRGN__*)ptr, (HBRUSH__*)ptr2);
	}

	internal unsafe static int RgnCreateElliptic(CRgn* b, int x1, int y1, int x2, int y2)
	{
		return hjy((CGdiObject*)b, (void*)CreateEllipticRgn(x1, y1, x2, y2));
	}

	internal unsafe static void DcFillRect(CDC* b, tagRECT* lpRect, CBrush* pBrush)
	{
		void* intPtr = (pBrush != null) ? *(void**)((nint)pBrush + 4) : null;
		FillRect(*(int*)((nint)b + 4), lpRect, (HBRUSH__*)intPtr);
	}

	internal unsafe static int GdiObjectCreateStockObject(CGdiObject* b, int nIndex)
	{
		void* ptr = GetStockObject(nIndex);
		*(void**)((nint)b + 4) = ptr;
		// The stock handle is stored at offset 4 even when it is null, and the return is 1 only
		// for a non-null handle.
		return ((nint)ptr != 0) ? 1 : 0;
	}

	internal unsafe static int StringArrayGetUpperBound(CStringArray* b)
	{
		// An empty array gives -1, and one element gives 0.
		return *(int*)((nint)b + 8) - 1;
	}

	internal unsafe static ushort goi(CEventInfo* b)
	{
		return *(ushort*)((nint)b + 72);
	}

	internal unsafe static CTimeMSec* gok(CEventInfo* b)
	{
		return (CTimeMSec*)((nint)b + 80);
	}

	internal unsafe static ushort EventInfoGetTime(CEventInfo* b)
	{
		return *(ushort*)((nint)b + 96);
	}

	internal unsafe static uint EventInfoGetNumSamples(CEventInfo* b)
	{
		return *(uint*)((nint)b + 224);
	}

	internal unsafe static int EventInfoGetTriggerPoint(CEventInfo* b)
	{
		return *(int*)((nint)b + 228);
	}

	internal unsafe static uint EventInfoGetSampleRate(CEventInfo* b)
	{
		return *(uint*)((nint)b + 232);
	}

	internal unsafe static void gop(CEventInfo* b, uint* size)
	{
		*(uint*)((nint)b + 236) = *size;
	}

	internal unsafe static int EventInfoGetValid(CEventInfo* b)
	{
		return *(int*)((nint)b + 268);
	}

	internal unsafe static uint EventInfoGetSize(CEventInfo* b)
	{
		return *(uint*)((nint)b + 292);
	}

	internal unsafe static int gos(CEventInfo* b)
	{
		return *(int*)((nint)b + 296);
	}

	/// <summary>
	/// got, gou, gov, gow and gox write offsets 300 to 316 in steps of 4, the same slots
	/// DLBlockCopyToEventInfo fills from the block.
	/// </summary>
	internal unsafe static void got(CEventInfo* b, uint* start)
	{
		*(uint*)((nint)b + 300) = *start;
	}

	internal unsafe static void gou(CEventInfo* b, uint* end)
	{
		*(uint*)((nint)b + 304) = *end;
	}

	internal unsafe static void gov(CEventInfo* b, uint* start)
	{
		*(uint*)((nint)b + 308) = *start;
	}

	internal unsafe static void gow(CEventInfo* b, uint* end)
	{
		*(uint*)((nint)b + 312) = *end;
	}

	internal unsafe static void gox(CEventInfo* b, uint* ptr)
	{
		*(uint*)((nint)b + 316) = *ptr;
	}

	internal unsafe static void goy(CEventInfo* b, CByteArray* array)
	{
		hql((CByteArray*)((nint)b + 320), array);
	}

	internal unsafe static void EventInfoSetStatus(CEventInfo* b, int* status)
	{
		*(int*)((nint)b + 340) = *status;
	}

	internal unsafe static void EventInfoSetStartTime(CEventInfo* b, CTimeMSec* time)
	{
		gio((CTimeMSec*)((nint)b + 344), time);
	}

	internal unsafe static void EventInfoSetMilliseconds(CEventInfo* b, uint* msec)
	{
		*(uint*)((nint)b + 360) = *msec;
	}

	internal unsafe static int gpc(CDrawInfo* b)
	{
		return *(int*)((nint)b + 44);
	}

	internal unsafe static CStringW* gpd(CAssignmentInfo* b)
	{
		return (CStringW*)((nint)b + 4);
	}

	internal unsafe static void AssignmentInfoSetMessage(CAssignmentInfo* b, CStringW* msg)
	{
		hiv((CStringW*)((nint)b + 12), msg);
	}

	internal unsafe static uint gpf(CDLBlock* b)
	{
		return *(uint*)((nint)b + 324);
	}

	internal unsafe static uint gpg(CDLBlock* b)
	{
		return *(uint*)((nint)b + 328);
	}

	internal unsafe static uint gph(CDLBlock* b)
	{
		return *(uint*)((nint)b + 268);
	}

	internal unsafe static int gpi(CDLBlock* b)
	{
		return *(int*)((nint)b + 340);
	}

	internal unsafe static void gpj(CDLBlock* b, int* set)
	{
		*(int*)((nint)b + 340) = *set;
	}

	internal unsafe static uint gpk(CDLBlock* b)
	{
		return *(uint*)((nint)b + 364);
	}

	internal unsafe static CDWordArray* gpl(CDLBlock* b)
	{
		return (CDWordArray*)((nint)b + 344);
	}

	internal unsafe static int DLBlockGetFixed(CDLBlock* b)
	{
		return *(int*)((nint)b + 368);
	}

	internal unsafe static void DLBlockSetFixed(CDLBlock* b, int* setFixed)
	{
		*(int*)((nint)b + 368) = *setFixed;
	}

	internal unsafe static CObject* DLBlockCreateObject()
	{
		// Allocates 380 bytes and runs gpt on them. If gpt throws, the finally block sees flag
		// still false and frees the memory through OperatorDelete before the exception continues.
		// A null allocation gives a null result without calling gpt.
		CDLBlock* ptr = (CDLBlock*)@new(380u);
		bool flag = false;
		CDLBlock* result;
		try
		{
			result = ((ptr != null) ? gpt(ptr) : null);
			flag = true;
		}
		finally
		{
			if (!flag)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)ptr);
			}
		}
		return (CObject*)result;
	}

	internal unsafe static CRuntimeClass* gpp()
	{
		return hot();
	}

	internal unsafe static IEvent* DLBlockGetIEvent(CDLBlock* b)
	{
		nint result;
		if ((nint)b - 4 != 0)
		{
			result = (nint)((nint)b + 4);
		}
		else
		{
			result = 0;
		}
		return (IEvent*)result;
	}

	/// <summary>
	/// Always returns 2 and ignores info. gqo likewise does nothing with its arguments.
	/// </summary>
	internal unsafe static int gqm(CDLBlock* b, int* info)
	{
		return 2;
	}

	internal unsafe static void gqo(CDLBlock* b, long time, int* data)
	{
	}

	internal unsafe static void DLBlockCopyToEventInfo(CDLBlock* b, int* eventInfo)
	{
		// Block fields are copied into event-record offsets that differ from the block's own
		// layout. Block 40 goes to 72 (read by goi), 264 to 228 (EventInfoGetTriggerPoint), 244
		// through 260 to 300 through 316, 308 to 340 (EventInfoSetStatus), 208 to the time at 344
		// and 220 to 360. Strings are assigned with hiv and arrays with hqj, hql and hoy.
		hiv((CStringW*)((nint)eventInfo + 64), (CStringW*)((nint)b + 32));
		*(int*)((nint)eventInfo + 68) = *(int*)((nint)b + 36);
		*(ushort*)((nint)eventInfo + 72) = *(ushort*)((nint)b + 40);
		hiv((CStringW*)((nint)eventInfo + 76), (CStringW*)((nint)b + 44));
		hiv((CStringW*)((nint)eventInfo + 60), (CStringW*)((nint)b + 104));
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
		gio((CTimeMSec*)((nint)eventInfo + 344), (CTimeMSec*)((nint)b + 208));
		*(int*)((nint)eventInfo + 360) = *(int*)((nint)b + 220);
	}

	internal unsafe static void DLBlockAppendDeviceData(CDLBlock* b, CDeviceData* pDeviceData)
	{
		// Offset 340 holds the device-data pointer, read here as a number. Zero means no data yet,
		// so a new 16-byte copy of pDeviceData is made with clu and stored. Otherwise the data is
		// appended to the existing one. gpi and gpj read and write the same offset.
		uint num = *(uint*)((nint)b + 340);
		if (num == 0)
		{
			CDeviceData* ptr = (CDeviceData*)@new(16u);
			bool flag = false;
			CDeviceData* intPtr;
			try
			{
				// If clu throws, the allocation is freed and nothing is stored at 340.
				intPtr = ((ptr != null) ? clu(ptr, pDeviceData) : null);
				flag = true;
			}
			finally
			{
				if (!flag)
				{
					___CxxCallUnwindDelDtor((delegate*<void*, void>)(&OperatorDelete), (void*)ptr);
				}
			}
			*(CDeviceData**)((nint)b + 340) = intPtr;
		}
		else
		{
			DeviceDataAppend(num, pDeviceData);
		}
	}

	internal static double OleDateTimeDateFromDouble(double f)
	{
		// Values above -5.787037037037037E-06 come back unchanged. Below it, the fraction is
		// mirrored around the whole-day part: -1.25 has floor -2 and gives -2 - (-1.25) + -2 =
		// -2.75, which OleDateTimeDoubleFromDate turns back into -1.25.
		if (f > -5.787037037037037E-06)
		{
			return f;
		}
		double num = Math.Floor(f);
		return num - f + num;
	}

	/// <summary>
	/// The reverse of OleDateTimeDateFromDouble, using ceil. For example, -2.75 gives ceil -2, and -2 - (-2.75 - -2) =
	/// -1.25.
	/// </summary>
	internal static double OleDateTimeDoubleFromDate(double date)
	{
		if (date > -5.787037037037037E-06)
		{
			return date;
		}
		double num = ceil(date);
		return num - (date - num);
	}

	internal unsafe static double OleDateTimeSpanGetTotalDays(COleDateTimeSpan* b)
	{
		return *(double*)b;
	}

	internal unsafe static void OleDateTimeSpanCheckRange(COleDateTimeSpan* b)
	{
		// Sets the status at offset 8 to 1 only when the value is outside plus or minus 3615897.
		// An in-range value leaves the status as it was.
		if (*(double*)b < -3615897.0 || *(double*)b > 3615897.0)
		{
			*(int*)((nint)b + 8) = 1;
		}
	}

	internal unsafe static void OleDateTimeSpanSetDateTimeSpan(COleDateTimeSpan* b, int lDays, int nHours, int nMins, int nSecs)
	{
		// Every part is converted to days and summed, so 1 day, 12 hours and 30 minutes give 1 +
		// 0.5 + 0.0208333 = 1.5208333. Negative parts subtract, so 1 day and -12 hours give 0.5.
		// The status is reset to 0 first and set to 1 only if the total is outside plus or minus
		// 3615897.
		double num = (double)nHours / 24.0 + (double)lDays + (double)nMins / 1440.0 + (double)nSecs / 86400.0;
		*(double*)b = num;
		*(int*)((nint)b + 8) = 0;
		if (num < -3615897.0 || num > 3615897.0)
		{
			*(int*)((nint)b + 8) = 1;
		}
	}

	internal unsafe static COleDateTimeSpan* ConstructOleDateTimeSpan(COleDateTimeSpan* b, int lDays, int nHours, int nMins, int nSecs)
	{
		// Uses the same computation and range check as OleDateTimeSpanSetDateTimeSpan, then
		// returns b.
		double num = (double)nHours / 24.0 + (double)lDays + (double)nMins / 1440.0 + (double)nSecs / 86400.0;
		*(double*)b = num;
		*(int*)((nint)b + 8) = 0;
		if (num < -3615897.0 || num > 3615897.0)
		{
			*(int*)((nint)b + 8) = 1;
		}
		return b;
	}

	internal unsafe static CFile* ArchiveGetFile(CArchive* b)
	{
		return *(CFile**)((nint)b + 36);
	}

	internal unsafe static uint EventInfoGetNumChannels(CEventInfo* b)
	{
		return *(uint*)((nint)b + 220);
	}

	internal unsafe static uint grm(CERBlock* b)
	{
		return *(uint*)((nint)b + 332);
	}

	internal unsafe static uint grn(CERBlock* b)
	{
		return *(uint*)((nint)b + 336);
	}

	internal unsafe static uint gro(CERBlock* b)
	{
		return *(uint*)((nint)b + 340);
	}

	internal unsafe static CRuntimeClass* grq()
	{
		return hot();
	}

	internal unsafe static IEvent* ERBlockGetIEvent(CERBlock* b)
	{
		nint result;
		if ((nint)b - 4 != 0)
		{
			result = (nint)((nint)b + 4);
		}
		else
		{
			result = 0;
		}
		return (IEvent*)result;
	}

	/// <summary>
	/// Scalar fields are reset before gsc runs, and the arrays are emptied after it with the range
	/// 0 to -1. Offset 340 is the value gro returns, so gro gives 0 after this call.
	/// </summary>
	internal unsafe static void gsd(CERBlock* b)
	{
		*(int*)((nint)b + 272) = 0;
		*(int*)((nint)b + 344) = 1;
		*(int*)((nint)b + 340) = 0;
		*(int*)((nint)b + 348) = 0;
		gsc(b);
		CStringArray* param = (CStringArray*)((nint)b + 116);
		how(param, 0, -1);
		CStringArray* param2 = (CStringArray*)((nint)b + 136);
		how(param2, 0, -1);
		CStringArray* param3 = (CStringArray*)((nint)b + 156);
		how(param3, 0, -1);
		hiz((CByteArray*)((nint)b + 176), 0, -1);
		CByteArray* param4 = (CByteArray*)((nint)b + 296);
		hiz(param4, 0, -1);
		CDWordArray* param5 = (CDWordArray*)((nint)b + 196);
		hnn(param5, 0, -1);
	}

	internal unsafe static int gsi(CERBlock* b, int* info)
	{
		return 1;
	}
}
