namespace Basler.BESTCOMSPro.ccTool.Jobs
{
using System;
using System.Collections.Generic;
using System.Linq;

using App;
using Utilities;
using Utilities.Events;

    /// <summary>
    /// Class to enable the running background task to read register information.
    /// </summary>
    public sealed class ReadRegisterTask : IDisposable
    {
        #region Members

        /// <summary>
        /// Reference to the active domain objects
        /// </summary>
        private IDomain _domain;

        /// <summary>
        /// Reference to the asynchronous worker task.
        /// </summary>
        private AsyncManager<string, Boolean> _manager;

        /// <summary>
        /// Arguments for the read register task manager
        /// </summary>
        private RegisterTaskArguments _arguments;

        #endregion

        /// <summary>
        /// Initializes a new instance of the <see cref="ReadRegisterTask"/> class.
        /// </summary>
        internal ReadRegisterTask( IDomain domain )
        {
            _domain = domain;
            // The arguments object is shared with the worker, so registers added later through
            // this task are seen by the next run.
            RegisterTaskArguments arguments = new RegisterTaskArguments( _domain, new List<RegisterEntity>() );
            _arguments = arguments;

            _manager = new AsyncManager<string, Boolean>( "readMemoryTask", new AsyncReadRegister( arguments ) );
            // The handler is attached once here and detached in DisposeCore so the manager keeps
            // no link to a disposed task.
            _manager.WorkerDone += WorkerComplete;
        }

        #region Properties
        /// <summary>
        /// Gets the number of registers that corresponds to the registers list.
        /// </summary>
        /// <value>The register count.</value>
        public int RegisterCount
        {
            get { return _arguments.RegisterList.Count; }
        }
        #endregion

        /// <summary>
        /// Adds the register.
        /// </summary>
        /// <param name="address">The address.</param>
        /// <param name="dataType">The type.</param>
        /// <param name="registerType">Type of the register.</param>
        /// <param name="ControllerID">The controller identifier.</param>
        /// <param name="registerCount">The register count.</param>
        /// <param name="sizeInBytes">The size in bytes.</param>
        /// <param name="swapRegisters">if set to <c>true</c> [swap registers].</param>
        public void AddRegister( int address, IODataType dataType, Register registerType, int ControllerID, int registerCount, int sizeInBytes, bool swapRegisters )
        {
            RegisterEntity entity = new RegisterEntity( address, dataType, registerType, ControllerID, registerCount, sizeInBytes, swapRegisters );
            _arguments.RegisterList.AddRegister( entity );
        }

        /// <summary>
        /// Clears the register list.
        /// </summary>
        public void ClearRegisterList()
        {
            _arguments.RegisterList.Clear();
        }

        /// <summary>
        /// Initiates this task.
        /// </summary>
        public void Initiate()
        {
            // A start request while the worker is busy is ignored, not queued; the caller must
            // initiate again after completion.
            if( !_manager.IsWorkerBusy )
            {
                _manager.StartWorker( true );
            }
        }

        /// <summary>
        /// Event Handler for read register completed handler
        /// </summary>
        public event ReadRegisterCompletedHandler OnTaskComplete;

        /// <summary>
        /// Worker complete handler
        /// </summary>
        /// <param name="sender">Sender object</param>
        /// <param name="e">Event arguments</param>
        private void WorkerComplete( object sender, WorkerDoneEventArgs<Boolean> e )
        {
            // Final call to everyone who cares the task is complete.
            IEnumerable<RegisterEntity> tmp = _arguments.RegisterList.Registers.ToList();
            // The handler is copied to a local so an unsubscribe on another thread between the
            // check and the call cannot cause a null call.
            var handler = OnTaskComplete;
            if ( handler != null )
            {
                // Listeners receive a ToList copy, so later Clear or AddRegister calls do not
                // change the sequence they are given.
                handler( tmp );
            }
        }

        #region IDisposable

        /// <summary>
        /// Stops a running worker and releases the manager and arguments.
        /// </summary>
        private void DisposeCore()
        {
            if ( _manager != null )
            {
                // A busy worker is killed before disposal so it does not keep reading from
                // arguments that are about to be disposed.
                if ( _manager.IsWorkerBusy )
                {
                    _manager.KillWorker();
                }
                _manager.WorkerDone -= WorkerComplete;
                ( (IDisposable)_manager ).Dispose();
            }

            if ( _arguments != null )
            {
                // Disposing the arguments clears the shared register list used by the worker.
                _arguments.Dispose();
            }
        }

        /// <summary>
        /// Determines whether the user wants to dispose 
        /// unmanaged resources.
        /// </summary>
        /// <param name="dispose">If true, managed resources are disposed; otherwise, false.</param>
        protected void Dispose( bool dispose )
        {
            if ( dispose )
            {
                // dispose-only, i.e. non-finalizable logic
                DisposeCore();
            }
        }

        public void Dispose()
        {
            Dispose( true );
            
            GC.SuppressFinalize( this );
        }

        #endregion
    }
}
