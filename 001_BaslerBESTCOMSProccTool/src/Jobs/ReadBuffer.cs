/*
 * Holds a start address, a list of integer addresses and a read count as public fields, and
 * empties and drops the list when it is disposed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    internal sealed class ReadBuffer
        : IDisposable
    {
        internal ReadBuffer()
        {
            addressList = null;
            // The list exists from construction, so callers can add to it at once. After Dispose
            // it is null.
            addressList = new List<int>();
        }
 
        /// <summary>
        /// Releases the address list.
        /// </summary>
        void DisposeNative()
        {
            if (addressList != null)
            {
                addressList.Clear();
                // List<int> does not implement IDisposable, so this cast gives null and only the
                // Clear and the null assignment take effect.
                IDisposable disposableObject = addressList as IDisposable;
                if (disposableObject != null)
                {
                    disposableObject.Dispose();
                }

                addressList = null;
            }
        }

        void ClearNative()
        {
            if (addressList != null)
            {
                addressList.Clear();
                IDisposable disposableObject = addressList as IDisposable;
                if (disposableObject != null)
                {
                    disposableObject.Dispose();
                }
                
                addressList = null;
            }
        }

        /// <summary>
        /// Both integer fields start at zero and can take any value, and nothing here keeps them
        /// consistent with addressList.
        /// </summary>
        public Int32 startAddress;
        public List<int> addressList;
        public Int32 readCount;

        /// <summary>
        /// Called when the object is being disposed of or garbage collected.
        /// </summary>
        /// <param name="disposing">True to release just mgd code.  False to release mgd and native code.</param>
        [HandleProcessCorruptedStateExceptions]
        protected void Dispose([MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]bool disposing)
        {
            if (disposing)
            {
                // Either branch gives the same result, and a second Dispose finds the list already
                // null and does nothing.
                DisposeNative();
            }
            else
            {
                ClearNative();
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
