/*
 * Gives three 4-byte handle slots, each with the same copy rule and its own free routine. Copy
 * reads the handle stored in the source slot, allocates a fresh normal GCHandle to the same object
 * and writes its value into the target. Each slot then owns a separate handle that must be
 * destroyed on its own. Destroy passes the slot to a Module1 free function specific to that
 * struct.
 */
using System;
using System.Runtime.InteropServices;

namespace ccAccess.CAccess
{
    [StructLayout(LayoutKind.Sequential, Size = 4)]
    internal unsafe struct GcRootHandleA
    {
        public static unsafe void Copy(GcRootHandleA* target, GcRootHandleA* source)
        {
            IntPtr sourcePtr = new IntPtr(*(int*)source);
            GCHandle handle = GCHandle.FromIntPtr(sourcePtr);
            // ToInt32 throws OverflowException in a 64-bit process if the handle value does not
            // fit in 32 bits.
            IntPtr copy = GCHandle.ToIntPtr(GCHandle.Alloc(handle.Target));
            *(int*)target = copy.ToInt32();
        }

        public static unsafe void Destroy(GcRootHandleA* target)
        {
            Module1.FreeGcRootHandleA(target);
        }
    }

    [StructLayout(LayoutKind.Sequential, Size = 4)]
    internal unsafe struct GcRootHandleB
    {
        public static unsafe void Copy(GcRootHandleB* target, GcRootHandleB* source)
        {
            IntPtr sourcePtr = new IntPtr(*(int*)source);
            GCHandle handle = GCHandle.FromIntPtr(sourcePtr);
            IntPtr copy = GCHandle.ToIntPtr(GCHandle.Alloc(handle.Target));
            *(int*)target = copy.ToInt32();
        }

        public static unsafe void Destroy(GcRootHandleB* target)
        {
            Module1.FreeApplicationInfoRoot(target);
        }
    }

    [StructLayout(LayoutKind.Sequential, Size = 4)]
    internal unsafe struct GcRootHandleC
    {
        public static unsafe void Copy(GcRootHandleC* target, GcRootHandleC* source)
        {
            IntPtr sourcePtr = new IntPtr(*(int*)source);
            GCHandle handle = GCHandle.FromIntPtr(sourcePtr);
            IntPtr copy = GCHandle.ToIntPtr(GCHandle.Alloc(handle.Target));
            *(int*)target = copy.ToInt32();
        }

        public static unsafe void Destroy(GcRootHandleC* target)
        {
            Module1.FreeObserverRoot(target);
        }
    }
}
