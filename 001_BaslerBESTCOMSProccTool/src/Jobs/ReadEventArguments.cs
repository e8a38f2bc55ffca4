using System;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// Carries the domain and the raw attention-info pointer to the worker.
    /// </summary>
    internal unsafe class ReadEventArguments : IDisposable
    {
        private CAttnInfo* pAttn;
        private IDomain _domain;

        /// <summary>
        /// No copy is made; the pointer refers to the caller's native attention info.
        /// </summary>
        internal ReadEventArguments( IDomain domain, CAttnInfo* pAttnInfo )
        {
            _domain = domain;
            pAttn = pAttnInfo;
        }

        internal IDomain GetDomain()
        {
            return _domain;
        }

        internal CAttnInfo* GetAttentionInfo()
        {
            return pAttn;
        }

        /// <summary>The record read from the device (AsyncReadEvent).</summary>
        internal Basler.BESTCOMSPro.Communications.DeviceReadData Record;

        #region Dispose Methods

        // The bulk of the clean-up code is implemented in Dispose(bool)
        protected virtual void Dispose( bool explicitDispose )
        {

            // Both paths only clear references and never free the native attention info. The
            // getters return null afterwards.
            if( explicitDispose )
            {
                _domain = null;
                pAttn = null;
            }
            else
            {
                // object is being deleted by finalizer
                _domain = null;
                pAttn = null;
            }
        }

        // This code added to correctly implement the disposable pattern.
        public void Dispose()
        {
            // Do not change this code. Put clean-up code in Dispose(bool) above.
            Dispose( true );

            // take this object off the finalization queue 
            // and prevent finalization code for this object from executing
            GC.SuppressFinalize( this );
        }

        ~ReadEventArguments()
        {
            Dispose( false );
        }
        #endregion
        
    }
}
