using IObserver = Basler.BESTCOMSPro.Utilities.IObserver;
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Text;

using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Events;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.ConfigSettings;
using Basler.TracerX;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// A job that continually reads the port values from ram based on a dynamic list of ports that
    /// need to be read.
    /// </summary>
    /// <remarks>
    /// This class is thread safe.
    /// </remarks>
    public sealed class ReadAllPortsJob
        : BaseJob, IDatabaseObserver
    {
        /// <summary>
        /// Builds the job paused; it only becomes active once an observer attaches, and only starts
        /// reading when Run finds the device online or in low-level access.
        /// </summary>
        internal ReadAllPortsJob(IDomain domain)
        {
            _domain = domain;

            _appSettingsChanged = false;
            _reloadRequired = false;

            bool initializeComplete = false;
            try
            {
                // Settings are read before the address list and worker exist, so Interval and
                // Enabled are set before any Run call can use them.
                GetAppSettings();
                _syncRoot = new object();
                AppDatabase.SubscribeToAppSettingsChanges(this);

                // The arguments object is shared with the worker, so LoadAddressList fills the
                // same list the worker reads on every pass.
                _arguments = new TaskArguments(_domain, new List<AddressEntry>());
                LoadAddressList();

                // Create our worker
                _manager = new AsyncManager<string, bool>("ReadAllPortsJob" + "::" + JobID,
                                                                    new ReadPortsAsync(_arguments));

                // WorkerComplete is what moves State back out of Processing; without this handler
                // the job would stay in Processing after its first run.
                _manager.WorkerDone += WorkerComplete;

                // Subscribe to state changes.
                ((Domain)_domain).OnStateChange += new StateChangeHandler(OnStateChanged);
                // The starting device state is saved so OnStateChanged can tell a real transition
                // from a repeated notification.
                _currentState = ((Domain)_domain).CurrentControllerState.State;

                // A paused job is skipped by Run until Attach sees the first observer.
                this.State = JobState.Paused;          // Start off paused

                initializeComplete = true;
            }
            finally
            {
                // clean up if an exception was thrown so we don't leave any native
                // memory floating around.
                if (!initializeComplete)
                    base.Dispose(true);
            }
        }

        /// <summary>
        /// Disposes of all resources used by this instance of ReadAllPortsJob.
        /// </summary>
        private void DisposeNative()
        {
            Cleanup();
        }

        private void ClearNative()
        {
            Cleanup();
        }

        /// <summary>
        /// Reinitializes the job.
        /// </summary>
        public void Initialize()
        {
        }

        #region public instance methods
        /// <summary>
        /// Reset the list of values
        /// </summary>
        public void Reset()
        {
            // While the worker is processing, Reset does not rebuild the list; it sets
            // _reloadRequired so that Run reloads before the next start.
            System.Threading.Monitor.Enter(_syncRoot);
            try
            {
                // If the job is running right now then wait for it to finish.
                if (State == JobState.Processing)
                {
                    _reloadRequired = true;
                    return;
                }

                // Marks the job paused while the list is rebuilt, then puts back the state it had
                // before.
                _oldState = State;
                State = JobState.Paused;

                LoadAddressList();

                State = _oldState;
            }
            finally
            {
                System.Threading.Monitor.Exit(_syncRoot);
            }
        }

        /// <summary>
        /// Add an observer of the task. If job becomes active, JobState changes to Active.
        /// </summary>
        public override sealed void Attach(IObserver observer, object context)
        {
            // Only the first observer moves a paused job to Active; later observers and halted
            // jobs keep their state.
            base.Attach(observer, context);

            if (ObserverList.Count == 1 && State == JobState.Paused)
            {
                State = JobState.Active;
            }
        }

        /// <summary>
        /// Remove an observer of the task. If no more observers, JobState is set to Paused.
        /// </summary>
        public override sealed void Detach(IObserver observer, object context)
        {
            base.Detach(observer, context);

            // With no observers left the job pauses (a run still processing is paused by
            // WorkerComplete), and Run will not start it again until an observer attaches.
            if (ObserverList.Count < 1 && State != JobState.Processing)
            {
                State = JobState.Paused;
            }
        }

        /// <summary>
        /// Start the ReadAllPortsJob's periodic processing.
        /// </summary>
        public override sealed void Run()
        {
            // A run is skipped while one is already processing or while nobody observes the
            // result. The execution time is still updated when the device is offline, so the
            // scheduler does not retry at once.
            if (State != JobState.Processing && ObserverList.Count > 0)
            {
                DeviceState curDevState = ((Domain)_domain).CurrentControllerState.State;
                if (curDevState == DeviceState.Online || curDevState == DeviceState.LowLevelAccess)
                {
                    System.Threading.Monitor.Enter(_syncRoot);
                    try
                    {
                        if (State == JobState.Processing)
                            return;

                        _oldState = State;
                        State = JobState.Processing;

                        // A Reset that arrived while the worker was busy is applied here, before
                        // the worker starts again.
                        if (_reloadRequired)
                        {
                            LoadAddressList();
                            _reloadRequired = false;
                        }

                        // Passing true starts the worker without waiting; RunOnceAndWait passes
                        // false to block until it finishes.
                        _manager.StartWorker(true);
                    }
                    finally
                    {
                        System.Threading.Monitor.Exit(_syncRoot);
                    }
                }
                this.UpdateExecutionTime();
            }
        }

        /// <summary>
        /// Starts the read all ports job one time only. When the job is finished
        /// Task Complete will be called
        /// </summary>
        public override sealed void RunOnce()
        {
            // Unlike Run, this ignores the observer count and the device state.
            if (State != JobState.Processing)
            {
                System.Threading.Monitor.Enter(_syncRoot);
                try
                {
                    if (State == JobState.Processing)
                        return;

                    _oldState = State;
                    State = JobState.Processing;

                    _manager.StartWorker(true);
                }
                finally
                {
                    System.Threading.Monitor.Exit(_syncRoot);
                }
            }
        }

        /// <summary>
        /// Starts the read all ports job one time only. Doesn't return until the job is finished
        /// </summary>
        public void RunOnceAndWait()
        {
            if (State != JobState.Processing)
            {
                System.Threading.Monitor.Enter(_syncRoot);
                try
                {
                    if (State == JobState.Processing)
                        return;

                    _oldState = State;
                    State = JobState.Processing;

                    _manager.StartWorker(false);
                }
                finally
                {
                    System.Threading.Monitor.Exit(_syncRoot);
                }
            }
        }

        /// <summary>
        /// Base Job class does not allow this call.
        /// This method is called only by the RouterJob throughout the lifetime object.
        /// </summary>
        public override sealed void Halt()
        {
            Utils.AddEventForTesting("ReadAllPortsJob::Halt on thread " + System.Threading.Thread.CurrentThread.Name + "::" + System.Threading.Thread.CurrentThread.ManagedThreadId.ToString());

            // _oldState is set to Halted too, so a WorkerComplete that is still pending cannot
            // restore a runnable state.
            this.State = JobState.Halted;
            _oldState = JobState.Halted;

            if ((_manager != null) && _manager.IsWorkerBusy)
            {
                Utils.AddEventForTesting("Halt ReadAllPortsJob");

                // notification of stopping the worker will come back via WorkerComplete.
                _manager.StopWorkerAndWait();
            }
        }

        /// <summary>
        /// Returns a string version of this instance.
        /// </summary>
        /// <returns></returns>
        public override sealed string ToString()
        {
            StringBuilder jobString = new StringBuilder();

            if (_arguments != null)
            {
                jobString.Append(System.Environment.NewLine);
                jobString.Append("Periodically read " + _arguments.AddressList.Count + " ram values");
            }
            else
            {
                jobString.Append(base.ToString());
            }

            return jobString.ToString();
        }
        #endregion

        #region Overridden methods

        /// <summary>
        /// Pause the Read All Ports Job.  If job is busy wait until job finishes before 
        /// pausing it.
        /// </summary>
        /// <returns></returns>
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        public override sealed bool Pause() 
        {
            bool ret = true;

            // if the job is running then suppress the resume the next time it is processed.
            // This will prevent it from running again so we don't have to wait for it to 
            // complete.
            if (State == JobState.Processing)
            {
                // While the worker is running, only the state to restore is changed;
                // WorkerComplete then puts the job into Paused instead of its earlier state.
                _oldState = JobState.Paused;
            }
            else
                ret = base.Pause();

            return ret;
        }

        /// <summary>
        /// Restart the Read All Ports Job.
        /// </summary>
        /// <returns></returns>
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        public override sealed bool Restart()
        {
            bool ret = true;

            if (State == JobState.Processing)
            {
                // While the worker is running, WorkerComplete will restore Active instead of the
                // earlier state.
                _oldState = JobState.Active;
            }
            else
                ret = base.Restart();

            return ret;
        }

        
        #endregion

        /// <summary>
        /// Called when something in our app settings have changed.
        /// </summary>
        public void NotifyAppSettingsChange()
        {
            System.Threading.Monitor.Enter(_syncRoot);

            try
            {
                // If the job is running right now then wait for it to finish.
                if (State == JobState.Processing)
                {
                    // Settings changes that arrive mid-run are deferred; WorkerComplete reloads
                    // them.
                    _appSettingsChanged = true;
                    return;
                }

                _oldState = State;
                State = JobState.Paused;

                GetAppSettings();

                State = _oldState;
            }
            finally
            {
                System.Threading.Monitor.Exit(_syncRoot);
            }
        }


        #region private methods
        /// <summary>
        /// Cleans up all resources used by this object
        /// </summary>
        private void Cleanup()
        {
            // Unsubscribes first so a settings notification cannot arrive during teardown, when
            // _syncRoot is set to null.
            AppDatabase.UnSubscribeToAppSettingsChanges(this);

            State = JobState.Halted;

            if (_domain != null)
            {
                ((Domain)_domain).OnStateChange -= new StateChangeHandler(OnStateChanged);
                _domain = null;
            }

            if (_manager != null)
            {
                _manager.WorkerDone -= WorkerComplete;

                if (_manager.IsWorkerBusy)
                {
                    // Stops the worker before disposing the arguments it is reading from.
                    _manager.StopWorkerAndWait();
                }

                IDisposable disposableObject = (IDisposable)_manager;
                if (disposableObject != null)
                {
                    disposableObject.Dispose();
                }

                _manager = null;
            }

            if (_arguments != null)
            {
                _arguments.Dispose();
                _arguments = null;
            }

            _syncRoot = null;
        }

        /// <summary>
        /// Retrieve the settings for this job
        /// </summary>
        private void GetAppSettings()
        {
            // Security level 5 and above uses the admin refresh interval.
            if (((Domain)_domain).GetSecurityLevel() >= 5)
            {
                this.Interval = TimeSpan.FromMilliseconds(UserSettings.Get().Core.RAMRefreshInterval_Admin);
            }
            else
            {
                this.Interval = TimeSpan.FromMilliseconds(UserSettings.Get().Core.RAMRefreshInterval);
            }

            this.Enabled = UserSettings.Get().Core.RAMRefreshEnabled;

            // An interval of zero or less disables the job even when refresh is enabled in the
            // settings.
            this.Enabled = this.Enabled && (this.Interval.Ticks > 0) ? true : false;
        }

        /// <summary>
        /// Build the list of addresses that need to be read from ram.  This list is based
        /// on the current logic set that is loaded.
        /// </summary>
        private void LoadAddressList()
        {
            Assignment assign = null;
            // The list is rebuilt from scratch, so ports whose assignments are gone drop out.
            _arguments.AddressList.Clear();

            foreach (Block block in ((Domain)_domain).BlockList)
            {
                if (block != null)
                {
                    // Only create a port on our RAM address list if the port they are looking at still
                    // has an assignment.
                    if (block.get_IsAssigned(ConfigType.Online))
                    {
                        foreach (BlockInput input in block.get_InputList(true))
                        {
                            // As in the other port reads, an input without a RAM address (one
                            // the device holds no assignment for) is left out of the read.
                            if (input != null && (int)input.RamValueAddress > 0)
                            {
                                int thisRamAddress = (int)input.RamValueAddress;
                                AddressEntry addrEntry = _arguments.GetEntry(thisRamAddress);

                                // An input reads four bytes unless it is assigned to another
                                // block's output port, in which case it uses that output's byte
                                // count. For example, an input wired to a two-byte output is added
                                // with byteCount 2.
                                int byteCount = 4;
                                try
                                {
                                    assign = input.get_Assignment(ConfigType.Online);
                                    if ((assign != null) && (assign.Type == AssignmentType.Port))
                                    {
                                        IBlock assignedToBlock = ((Domain)_domain).BlockList.FindBlock(assign.BlockName);
                                        if (assignedToBlock != null)
                                        {
                                            byteCount = assignedToBlock.GetOutput(assign.PortNumber).RamValue.ByteCount;
                                        }
                                    }

                                    // Several ports can share one RAM address; GetEntry groups
                                    // them under a single AddressEntry.
                                    addrEntry.AddPort(block.BlockNumber, input.IONumber, PortType.Input, byteCount);
                                }
                                finally
                                {
                                    // The assignment is disposed even if the lookup or AddPort
                                    // throws, and assign is set to null so the next input does not
                                    // dispose it again.
                                    if (assign != null)
                                    {
                                        ((IDisposable)assign).Dispose();
                                        assign = null;
                                    }
                                }
                            }
                        }
                        foreach (BlockOutput output in block.get_OutputList(ConfigType.Online, true))
                        {
                            if (output != null)
                            {
                                int thisRamAddress = (int)output.RamValueAddress;
                                AddressEntry addrEntry = _arguments.GetEntry(thisRamAddress);

                                addrEntry.AddPort(block.BlockNumber, (int)output.IONumber, PortType.Output, output.RamValue.ByteCount);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Called when the state has changed for the dserver.  Need to stop our periodic updates
        /// </summary>
        /// <param name="newState"></param>
        private void OnStateChanged(ControllerState newState)
        {
            // Only a move into the online range from outside it restarts the job; a move between
            // Online and LowLevelAccess does neither. This relies on Online and LowLevelAccess
            // bounding a contiguous range of enum values.
            DeviceState oldDeviceStateCopy = _currentState;
            if (oldDeviceStateCopy != newState.State)
            {
                DeviceState curDevState = newState.State;
                if (curDevState == DeviceState.Online || curDevState == DeviceState.LowLevelAccess)
                {
                    DeviceState prevDevState = oldDeviceStateCopy;
                    if (prevDevState < DeviceState.Online || prevDevState > DeviceState.LowLevelAccess)
                    {
                        Restart();
                    }
                }
                else
                {
                    // Any state outside Online and LowLevelAccess pauses the job.
                    Pause();
                }
                _currentState = newState.State;
            }
        }

        private void WorkerComplete(object sender, WorkerDoneEventArgs<bool> e)
        {
            // Only restore state if it is still processing - if it has been halted we don't want
            // to set it back to Paused since it will not be available for processing
            if (State == JobState.Processing) 
            {
                // If every observer detached during the run, the job ends up Paused instead of
                // Active.
                if (ObserverList.Count < 1)
                    _oldState = JobState.Paused;

                if (_appSettingsChanged)
                {
                    GetAppSettings();
                    _appSettingsChanged = false;
                }

                // State is checked again because it can be halted from another thread while
                // settings are reloading.
                if (State == JobState.Processing)
                {
                    State = _oldState;

                    // Completion is raised only when the job leaves Processing here, so a halted
                    // job raises none.
                    this.OnTaskComplete(this.JobID);
                }

                this.UpdateExecutionTime();
            }
        }

        #endregion

        #region Private variables

        private static Logger log = Logger.GetLogger("ccTool.Jobs.ReadAllPortsJob");

        private IDomain _domain;
        private AsyncManager<string, bool> _manager;
        private TaskArguments _arguments;

        private bool _appSettingsChanged;
        private bool _reloadRequired;
        private JobState _oldState;
        private Object _syncRoot;
        private DeviceState _currentState;

        /// <summary>
        /// Called when the object is being disposed of or garbage collected.
        /// </summary>
        /// <param name="disposing">True to release just mgd code.  False to release mgd and native code.</param>
        [HandleProcessCorruptedStateExceptions]
        protected sealed override void Dispose([MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]bool disposing)
        {
            // Both paths release the same resources; base.Dispose always runs, even if cleanup
            // throws.
            if (disposing)
            {
                try
                {
                    DisposeNative();
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
            {
                try
                {
                    ClearNative();
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }
        #endregion
    }
}
