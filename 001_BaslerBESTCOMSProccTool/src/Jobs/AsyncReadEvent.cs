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
        /// Progress goes out through the base worker's signal.
        /// </summary>
        /// <summary>
        /// Reading an event record's data from the device was done by the native engine, which
        /// is not in the repo; nothing is read here and the result is false.
        /// </summary>
        protected override bool DoWork( ReadEventArguments arguments )
        {
            UpdateProgress( new ReadEventProgress( 0, 0 ) );
            return false;
        }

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
