using System;
using System.Runtime.ExceptionServices;

namespace Basler.BESTCOMSPro.ccTool.App.SSE
{
    /// <summary>
    /// Internal class holds the arguments for the SSE worker thread.
    /// </summary>
    internal class TaskArguments: IDisposable
    {
        /// <summary>
        /// IDomain that the task was started against.  This reference goes
        /// with the STD port and associated xml datafile.
        /// </summary>
        private IDomain _domain;
        /// <summary>Block data about the SSE block.</summary>
        private IBlock _sseBlock;
        /// <summary>Starting NVRAM address for the SSE header.</summary>
        private int _headerStartAddress;
        /// <summary>Ending NVRAM address for the SSE header.</summary>
        private int _headerEndAddress;
        /// <summary>Reference back to the task itself (made when task was started).</summary>
        private SSETask _owner;

        /// <summary>Constructor sets the private variables.</summary>
        internal TaskArguments(IDomain domain, IBlock block,
                 int headerStartAddress, int headerEndAddress, SSETask owner)
        {
            _domain = domain;
            _sseBlock = block;
            _headerStartAddress = headerStartAddress;
            _headerEndAddress = headerEndAddress;
            _owner = owner;
        }

        /// <summary>Method to return a reference to the IDomain object.</summary>
        internal IDomain GetDomain()
        {
            return _domain;
        }
        /// <summary>Method to return a reference to the block data for the SSE block.</summary>
        internal IBlock Block
        {
            get { return _sseBlock; }
        }
        /// <summary>Method returns the NVRAM start address for the SSE header.</summary>
        internal int HeaderStartAddress
        {
            get { return _headerStartAddress; }
        }
        /// <summary>Method returns the NVRAM end address for the SSE header.</summary>
        internal int HeaderEndAddress
        {
            get { return _headerEndAddress; }
        }
        /// <summary>Method returns a reference to the task this instance is associated with.</summary>
        internal SSETask OwningTask
        {
            get { return _owner; }
        }

        #region IDisposable Members

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            // Both branches just drop references; nothing here is owned or released.
            if (disposing)
                try
                {
                    _domain = null;
                    _sseBlock = null;
                    _owner = null;

                }
                finally
                {
                }
            else
                try
                {
                    _domain = null;
                    _sseBlock = null;
                    _owner = null;
                }
                finally
                {
                }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
