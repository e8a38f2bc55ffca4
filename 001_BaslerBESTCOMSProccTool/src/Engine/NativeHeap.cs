using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// Stands where the native engine allocated its objects: each one is a zeroed block of
    /// unmanaged memory of the size of its native type, so the wrappers' raw field reads and
    /// writes land in memory of its own; the managed object behind each block is kept here.
    /// </summary>
    internal static unsafe class NativeHeap
    {
        private static readonly Dictionary<IntPtr, object> _objects = new Dictionary<IntPtr, object>();

        internal static T* New<T>(object model) where T : unmanaged
        {
            IntPtr p = Marshal.AllocHGlobal(sizeof(T));
            byte* b = (byte*)p;
            for (int i = 0; i < sizeof(T); i++) b[i] = 0;
            lock (_objects) _objects[p] = model;
            return (T*)p;
        }

        /// <summary>An object that lies inside another at a fixed offset answers to the same model.</summary>
        internal static void Alias(void* p, int offset)
        {
            lock (_objects) _objects[(IntPtr)((byte*)p + offset)] = _objects[(IntPtr)p];
        }

        /// <summary>Names the model behind memory the engine did not allocate here (a part of an object).</summary>
        internal static void Register(void* p, object model)
        {
            lock (_objects) _objects[(IntPtr)p] = model;
        }

        internal static M Get<M>(void* p) where M : class
        {
            object model = null;
            if (p != null) lock (_objects) _objects.TryGetValue((IntPtr)p, out model);
            return model as M;
        }

        internal static void Free(void* p)
        {
            if (p == null) return;
            lock (_objects)
            {
                if (!_objects.Remove((IntPtr)p)) return;
            }
            Marshal.FreeHGlobal((IntPtr)p);
        }
    }
}
