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
