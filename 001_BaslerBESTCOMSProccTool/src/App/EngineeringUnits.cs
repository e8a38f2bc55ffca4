/*
 * Wraps a pointer to a CEngineerUnits struct holding a scale factor, an offset and a precision.
 * The public constructor allocates unmanaged memory for its own struct, while the internal
 * constructors reuse a pointer from another wrapper or the caller. The properties read and write
 * fields through the pointer, so every wrapper sharing one pointer sees the same values.
 * Dispose(true) runs the managed cleanup path and then suppresses finalization.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class EngineeringUnits : IDisposable
    {
        private unsafe CEngineerUnits* pInner;
        bool _createdLocally;

        public unsafe EngineeringUnits()
        {
            // AllocHGlobal returns uninitialized memory, so a default struct is written into the
            // block before any property reads it.
            pInner = (CEngineerUnits*)Marshal.AllocHGlobal(sizeof(CEngineerUnits));
            *pInner = new CEngineerUnits();
            // Marks this instance as the one that allocated the block; both internal constructors
            // set this to false.
            _createdLocally = true;
        }

        internal unsafe EngineeringUnits(EngineeringUnits engUnits)
        {
            // Copies only the pointer, so both wrappers alias one struct: setting Offset through
            // either changes it for both.
            pInner = engUnits.pInner;
            _createdLocally = false;
        }

        internal unsafe EngineeringUnits(CEngineerUnits* ptr)
        {
            pInner = ptr;
            _createdLocally = false;
        }

        internal unsafe CEngineerUnits* WrappedPointer
        {
            get
            {
                return pInner;
            }
        }

        public unsafe float ScaleFactor
        {
            get
            {
                return pInner->Scale;
            }

            set
            {
                pInner->Scale = value;
            }
        }

        public unsafe int Offset
        {
            get
            {
                return pInner->Offset;
            }

            set
            {
                pInner->Offset = value;
            }
        }

        public unsafe byte Precision
        {
            get
            {
                return pInner->Precision;
            }

            set
            {
                pInner->Precision = value;
            }
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            // True arrives from the public Dispose; any other caller passing false takes the
            // unmanaged cleanup branch.
            if (disposing)
            {
                DisposeManaged();
            }
            else
            {
                DisposeUnmanaged();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
