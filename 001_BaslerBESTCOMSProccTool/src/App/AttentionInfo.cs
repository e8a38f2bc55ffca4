/*
 * Wraps one native attention record reached through a raw pointer. It exposes the record's block
 * number, header and data offsets, byte counts and status as read-only properties, and its busy
 * flag as read/write. The wrapper does not own the native memory. The constructor only stores the
 * pointer it is given, and Dispose only drops the references. Every property dereferences the
 * pointer directly, so none may be read after Dispose has set it to null.
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class AttentionInfo : IDisposable
    {
        private IDomain _domain;
		unsafe private CAttnInfo* pAttn;

        /// <summary>
        /// Keeps the caller's pointer as is, so this object and any other holder of that pointer
        /// read and write the same native record.
        /// </summary>
        unsafe internal AttentionInfo(IDomain domain, CAttnInfo* ptr)
        {
			this._domain = domain;
			this.pAttn = ptr;
        }

        #region IDisposable Members

        /// <summary>
        /// Foundation Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing; false if finalizing.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
        unsafe protected virtual void Dispose(bool disposing)
        {
            // Both branches do the same thing: the references are cleared and no native memory is
            // released here.
            if (disposing)
            {
                // Free other state (managed objects).
                _domain = null;
				this.pAttn = null;
            }
            else
            {
                // Free native resources.
				this._domain = null;
				this.pAttn = null;
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        unsafe internal CAttnInfo* WrappedInfo
        {
            get { return this.pAttn; }
        }

        unsafe public int BlockNumber
        {
            // The native block number is widened to int.
            get { return (int)this.pAttn->m_usBlockNumber; }
        }

        unsafe public int DataStart
        {
            get { return this.pAttn->m_nDataStart; }
        }
        unsafe public int DataEnd
        {
            get { return this.pAttn->m_nDataEnd; }
        }
        unsafe public int DataBufferSize
        {
            get { return this.pAttn->m_nModuleByteUsed; }
        }
        unsafe public int HeaderStart
        {
            get { return this.pAttn->m_nHeaderStart; }
        }
        unsafe public int HeaderEnd
        {
            get { return this.pAttn->m_nHeaderEnd; }
        }
        unsafe public int TotalSize
        {
            get { return this.pAttn->m_nTotalByteUsed; }
        }
        unsafe public AttentionState Status
        {
            // The cast keeps the native numeric value, so a value with no matching AttentionState
            // member still comes through.
            get { return (AttentionState)this.pAttn->m_attentionStatus; }
        }

        unsafe public bool IsBusy()
        {
            // The native flag is an int, and Convert.ToBoolean maps any nonzero value to true.
            return Convert.ToBoolean(this.pAttn->m_bBusy);
        }

        unsafe public void SetBusy(bool busyState)
        {
            // Writes 1 for true and 0 for false straight into the native record, so every other
            // wrapper over the same pointer sees the change.
            this.pAttn->m_bBusy = Convert.ToInt32(busyState);
        }


        /// <summary>
        /// Passes the current Status to the GetStatusDescription overload that takes an
        /// AttentionState.
        /// </summary>
        public string GetStatusDescription()
        {
            return GetStatusDescription(this.Status);
        }
    }
}
