using System;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// Worker whose input is ReadEventArguments, whose progress is ReadEventProgress and whose
    /// result is a bool.
    /// </summary>
    internal class AsyncReadEvent : WorkerBase< ReadEventArguments, ReadEventProgress, bool >
    {
        private ReadEventArguments _arguments;

        internal AsyncReadEvent( ReadEventArguments arguments )
            : base( arguments )
        {
            _arguments = arguments;
        }

        

        /// <summary>
        /// Reads the record the block's attention points at (its data start to end) from the device, a few
        /// hundred bytes at a time, telling the bytes read after each; the record is left in the arguments.
        /// False when the block has no record or a read fails.
        /// </summary>
        protected override unsafe bool DoWork( ReadEventArguments arguments )
        {
            CAttnInfo* attention = arguments.GetAttentionInfo();
            int start = attention->m_nDataStart, toRead = attention->m_nDataEnd - start;
            DeviceReadData record = null;
            for ( int read = 0; read < toRead && !InterruptionRequested; read += 2400 )
            {
                DeviceReadData part = arguments.GetDomain().ReadMemory( start + read, Math.Min( 2400, toRead - read ) );
                if ( part.Status != ConnectStatus.Success ) return false;
                if ( record == null ) record = part; else record.Append( part );
                UpdateProgress( new ReadEventProgress( toRead, Math.Min( read + 2400, toRead ) ) );
            }
            arguments.Record = record;
            return record != null;
        }

        /// <summary>
        /// Progress goes out through the base worker's signal.
        /// </summary>
        private void UpdateProgress( ReadEventProgress msg )
        {
            base.WorkerProgressSignal( msg );
        }

        #region Dispose Methods

        protected override void Dispose ( bool explicitDispose )
        {
            base.Dispose( explicitDispose );
        }

        #endregion
    }
}
