using System;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The execution view's row of each block: its execution order in the configuration, which the reorder sets.</summary>
    internal static unsafe class CheckExecution
    {
        internal static int GetBlockRowIndex(CProgramBlock* block, ConfigurationTypeLegacy config)
        {
            return NativeHeap.Get<NativeBlock>(block).State((ConfigType)(int)config).ExecutionIndex;
        }

        internal static void SetBlockRowIndex(CProgramBlock* block, ConfigurationTypeLegacy config, int rowIndex)
        {
            NativeHeap.Get<NativeBlock>(block).State((ConfigType)(int)config).ExecutionIndex = rowIndex;
        }
    }

    /// <summary>Allocation and time stamps of the engine's alarm calls.</summary>
    internal static unsafe class CHACK
    {
        internal static void* @new(uint size) { return Module1.@new(size); }

        internal static void delete(void* p) { System.Runtime.InteropServices.Marshal.FreeHGlobal((IntPtr)p); }

        internal static CTimeMSec* ConstructTimeMSec(CTimeMSec* time, int year, int month, int day, int hour, int minute, int second, uint msec)
        {
            time->m_dt = new DateTime(year, month, day, hour, minute, second).ToOADate();
            time->FmsecFrac = msec;
            return time;
        }
    }

    public partial class Domain
    {
        /// <summary>The application-level calls of the event documents.</summary>
        internal static unsafe class Interop
        {
            internal static AFX_MODULE_STATE* AfxGetModuleState()
            {
                if (_moduleState == null) _moduleState = NativeHeap.New<AFX_MODULE_STATE>(typeof(Interop));
                return _moduleState;
            }

            private static AFX_MODULE_STATE* _moduleState;

            /// <summary>A new, empty event document of the given kind.</summary>
            internal static CDocument* AllocEventDoc(IntPtr instance, EventDataType type)
            {
                return (CDocument*)NativeHeap.New<CEventDoc>(type);
            }

            internal static int AfxCanCloseFrame(CEventDoc* doc) { return 1; }

            /// <summary>The controller number is kept in the high byte of the triggering block's id.</summary>
            internal static uint EventDocGetControllerID(int blockTriggeredBy) { return (uint)((blockTriggeredBy >> 8) & 0xFF); }
        }
    }
}
