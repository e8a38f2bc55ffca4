/*
 * Runs one device read of an event record on a worker managed by AsyncManager and relays its
 * progress and completion as plain events. The constructor builds ReadEventArguments from the
 * domain and attention info, wraps them in an AsyncReadEvent, and subscribes to the manager's
 * progress and done events. Run starts the worker, and Cancel stops it and waits. The record read
 * is left in the shared arguments and exposed by Record until cleanup releases them. Disposing,
 * whether explicit or by the finalizer, kills a busy worker, detaches the handlers, and disposes
 * the manager and then the arguments.
 */
using System;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities.Events;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public sealed class ReadEventTask : IDisposable
    {
        private ReadEventArguments _arguments;
        private AsyncManager< ReadEventProgress, bool > _manager;

        public event ReadEventCompletedHandler OnTaskComplete;
        public event ReadEventProgressHandler OnTaskProgress;

        internal unsafe ReadEventTask( IDomain domain, CAttnInfo* pAttnInfo )
        {
            _arguments = new ReadEventArguments( domain, pAttnInfo );

            _manager = new AsyncManager< ReadEventProgress, bool >( "readEventTask", new AsyncReadEvent( _arguments ) );
            _manager.WorkerProgress += new EventHandler< WorkerProgressEventArgs< ReadEventProgress > >( WorkerProgress );
            _manager.WorkerDone += new EventHandler< WorkerDoneEventArgs< bool > >( WorkerComplete );
        }

        /// <summary>The record read, once the task is complete.</summary>
        internal Basler.BESTCOMSPro.Communications.DeviceReadData Record
        {
            // Returns null once Cleanup has released the arguments, and also while nothing has
            // been read.
            get { return _arguments == null ? null : _arguments.Record; }
        }

        public void Cancel()
        {
            // Does nothing when the worker is idle or the task has been cleaned up; otherwise
            // blocks until the worker stops.
            if ( _manager != null && _manager.IsWorkerBusy == true )
            {
                _manager.StopWorkerAndWait();
            }
        }

        public void Run( bool runAsynch )
        {
            // A Run while the worker is still busy is ignored; runAsynch is passed to the manager
            // unchanged.
            if ( _manager.IsWorkerBusy == false )
            {
                _manager.StartWorker( runAsynch );
            }
        }

        private void Cleanup()
        {
            if ( _manager != null )
            {
                // A worker that is still busy is killed before its handlers are removed and the
                // manager disposed.
                if ( _manager.IsWorkerBusy == true )
                {
                    _manager.KillWorker();
                }

                _manager.WorkerProgress -= new EventHandler< WorkerProgressEventArgs< ReadEventProgress > >( WorkerProgress );
                _manager.WorkerDone -= new EventHandler< WorkerDoneEventArgs< bool > >( WorkerComplete );
                _manager.Dispose();
                _manager = null;
            }

            // The arguments are disposed last, after the manager that ran the worker over them is
            // gone.
            if ( _arguments != null )
            {
                _arguments.Dispose();
                _arguments = null;
            }
        }

        private void WorkerProgress( object sender, WorkerProgressEventArgs< ReadEventProgress > e )
        {
            int bytesToRead = e.ProgressData.BytesToRead;
            int bytesRead = e.ProgressData.BytesRead;

            // Send status back through event
            ReadEventProgressHandler handler = OnTaskProgress;
            if ( handler != null )
            {
                // The handler receives bytesRead first and bytesToRead second, the reverse of the
                // ReadEventProgress constructor, so a progress of (5000, 2400) reaches it as
                // (2400, 5000).
                handler( bytesRead, bytesToRead );
            }
        }

        private void WorkerComplete( object sender, WorkerDoneEventArgs< bool > e )
        {
            // Completion is raised only when the worker was not interrupted, whatever its bool
            // result, so a failed read raises it as well, with Record possibly null.
            if ( e.Interrupted == false )
            {
                ReadEventCompletedHandler handler = OnTaskComplete;
                if ( handler != null )
                {
                    handler();
                }
            }
        }

        #region Dispose Methods

        // The bulk of the clean-up code is implemented in Dispose(bool)
        protected void Dispose( bool explicitDispose )
        {

            if( explicitDispose )
            {
                // Both branches run Cleanup, so the finalizer also kills a busy worker and
                // disposes the manager.
                Cleanup();
            }
            else
            {
                // object is being deleted by finalizer
                Cleanup();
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

        ~ReadEventTask()
        {
            Dispose( false );
        }
        #endregion
    }
}
