using IObserver = Basler.BESTCOMSPro.Utilities.IObserver;
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Threading;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Events;
using Basler.ConfigSettings;

using Domain = Basler.BESTCOMSPro.ccTool.App.Domain;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// Reads the selected ports repeatedly at the configured refresh rate, grouping them by device
    /// address and notifying observers after each read. Polling pauses while the device is offline
    /// and resumes when it comes back online.
    /// </summary>
    public class ReadSelectedPortsJob : BaseJob
    {
        private AsyncManager<string, bool> _manager;
        private TaskArguments _arguments;
        private JobState _oldState;
        private bool _reloadRequired;

        private List<ObserverContext> _addObserverList;
        private List<ObserverContext> _removeObserverList;

        private List<Port> _portsList;

        private DeviceState _currentState;

        protected App.IDomain _domain;
        protected bool _resetFlag;

        #region Construction and Destruction
        internal ReadSelectedPortsJob(App.IDomain domain)
		{
			_portsList = null;
			_manager = null;
			_arguments = null;
			_addObserverList = null;
			_removeObserverList = null;
			_reloadRequired = false;

			_domain = domain;
            _resetFlag = true;

            // If settings or initialization throw, the base is disposed here because the caller
            // never receives the object to dispose.
            bool isConstructed = false;
            try
            {
                GetAppSettings();
                Initialize();
                isConstructed = true;
            }
            finally
            {
                if (!isConstructed)
                    base.Dispose(true);
            }
        }

        ~ReadSelectedPortsJob()
        {
            Dispose(false);
        }
        #endregion Construction and Destruction

        #region Private Methods
        private void AddPort(IBlock block, IBlockIO blockIO, Utilities.PortType portType)
        {
            lock (this)
            {
                Port port = new Port((int)block.BlockNumber, blockIO.IONumber, portType, _domain);
                // Each port is kept once with a reference count, so several callers may request
                // the same port and it stays until all have removed it.
                if (!_portsList.Contains(port))
                {
                    port.IncrementReferenceCounter();
                    _portsList.Add(port);
                    // Only a new port changes the read list; a repeat request just raises the
                    // count.
                    _resetFlag = true;
                }
                else
                {
                    int index = _portsList.IndexOf(port);
                    if (index >= 0)
                    {
                        _portsList[index].IncrementReferenceCounter();
                    }
                }
            }
        }
        #endregion Private Methods

        #region Public Methods
        /// <summary>
        /// Add port using the block name and port name specified, block version must also match the supplied version
        /// </summary>
        /// <param name="blockName">Name of the block</param>
        /// <param name="portName">Name of the port</param>
        /// <param name="portType">Type of port</param>
        /// <param name="blockVersion">Version of the block</param>
		public void AddPort(string blockName, string portName, Utilities.PortType portType, int blockVersion)
        {
            var block = (_domain as App.Domain).BlockList.GetBlock(blockName);
            if ((block != null) &&
                (block.Version == blockVersion))
            {
				// Block version is checked first, then the name-based overload resolves the port
				// by name.
				AddPort(blockName, portName, portType);
            }
        }

        /// <summary>
        /// Add port using the block number and port number specified, block version must also match the supplied version
        /// </summary>
        /// <param name="blockNumber">The block number</param>
        /// <param name="portNumber">The port number</param>
        /// <param name="portType">Type of port</param>
        /// <param name="blockVersion">Version of the block</param>
        public void AddPort(int blockNumber, int portNumber, Utilities.PortType portType, int blockVersion)
        {
            var block = (_domain as App.Domain).BlockList.GetBlock(blockNumber);
            if ((block != null) &&
                (block.Version == blockVersion))
            {
                AddPort((int)block.BlockNumber, portNumber, portType);
            }
        }

        /// <summary>
        /// Add port using the block name and port number specified, block version must also match the supplied version
        /// </summary>
        /// <param name="blockName">Name of the block</param>
        /// <param name="portNumber">The port number</param>
        /// <param name="portType">Type of port</param>
        /// <param name="blockVersion">Version of the block</param>
        public void AddPort(string blockName, int portNumber, Utilities.PortType portType, int blockVersion)
        {
            var block = (_domain as App.Domain).BlockList.GetBlock(blockName);
            if ((block != null) &&
                (block.Version == blockVersion))
            {
                AddPort((int)block.BlockNumber, portNumber, portType);
            }
        }

        /// <summary>
        /// Add port using the block name and port name specified
        /// </summary>
        /// <param name="blockName">Name of the block</param>
        /// <param name="portName">Name of the port</param>
        /// <param name="portType">Type of port</param>
		public void AddPort(string blockName, string portName, Utilities.PortType portType)
        {
            IBlock block = (_domain as App.Domain).BlockList.GetBlock(blockName);
			if (block != null)
			{
				IBlockIO blockIO = block.GetPort(portName, portType);

				if (blockIO != null)
					AddPort(block, blockIO, portType);
			}
        }

        /// <summary>
        /// Add port using the block number and port number specified
        /// </summary>
        /// <param name="blockNumber">The block number</param>
        /// <param name="portNumber">The port number</param>
        /// <param name="portType">Type of port</param>
        public void AddPort(int blockNumber, int portNumber, Utilities.PortType portType)
        {
            IBlock block = (_domain as App.Domain).BlockList.GetBlock(blockNumber);
			if (block != null)
			{
				IBlockIO blockIO = block.GetPort(portNumber, portType);

				if (blockIO != null)
					AddPort(block, blockIO, portType);
			}
        }

        /// <summary>
        /// Add port using the block name and port number specified
        /// </summary>
        /// <param name="blockName">Name of the block</param>
        /// <param name="portNumber">The port number</param>
        /// <param name="portType">Type of port</param>
        public void AddPort(string blockName, int portNumber, Utilities.PortType portType)
        {
            IBlock block = (_domain as App.Domain).BlockList.GetBlock(blockName);
			if (block != null)
			{
				IBlockIO blockIO = block.GetPort(portNumber, portType);

				if (blockIO != null)
					AddPort(block, blockIO, portType);
			}
        }

		public void RemovePort(string blockName, string portName, Utilities.PortType portType)
		{
			var block = (_domain as App.Domain).BlockList.GetBlock(blockName);
			if (block != null)
			{
				IBlockIO port;
				switch (portType)
				{
					case Utilities.PortType.Input:
					case Utilities.PortType.Parameter:
						// Parameter ports are found among the inputs.
						port = (block as App.Block).FindInput(portName, true);
						break;
					case Utilities.PortType.Output:
						port = (block as App.Block).FindOutput(portName, true);
						break;
					default:
						return;
				}

				// A port number of zero or less is never in the list, so nothing is removed.
				if (port != null && port.IONumber > 0)
				{
					RemovePort((int)block.BlockNumber, port.IONumber, portType);
				}
			}
		}

        /// <summary>
        /// Remove the port from the ReadSelectedPortsJob using the specified block and port numbers
        /// </summary>
        /// <param name="blockNumber">The block number</param>
        /// <param name="portNumber">The port number</param>
        /// <param name="portType">Type of port</param>
        public void RemovePort(int blockNumber, int portNumber, Utilities.PortType portType)
        {
            lock (this)
            {
                int index;
                Port port = new Port(blockNumber, portNumber, portType);
                if (_portsList.Contains(port))
                {
                    index = _portsList.IndexOf(port);
                    if (index >= 0)
                    {
                        // The last holder removes the port and forces a rebuild; earlier holders
                        // only drop the count.
                        if (_portsList[index].ReferenceCount <= 1)
                        {
                            _portsList.Remove(port);
                            _resetFlag = true;
                        }
                        else
                        {
                            _portsList[index].DecrementReferenceCounter();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Remove the port from the ReadSelectedPortsJob using the specified block name and port number
        /// </summary>
        /// <param name="blockName">Name of the block</param>
        /// <param name="portNumber">The port number</param>
        /// <param name="portType">Type of port</param>
        public void RemovePort(string blockName, int portNumber, Utilities.PortType portType)
        {
            var block = (_domain as App.Domain).BlockList.GetBlock(blockName);
            if (block != null)
            {
                RemovePort((int)block.BlockNumber, portNumber, portType);
            }
        }

        /// <summary>
        /// Removes all the ports
        /// </summary>
        public void RemoveAllPorts()
        {
            if (_portsList != null)
            {
                lock (this)
                {
                    foreach (Port port in _portsList)
                    {
                        if (port != null)
                        {
                            port.Dispose();
                        }
                    }
                    _portsList.Clear();
                    // Forces the next Run to rebuild its address entries from the now empty list.
                    _resetFlag = true;
                }
            }
        }

        /// <summary>
        /// Attach an observer to the job
        /// </summary>
        /// <param name="observer">IObserver derived interface</param>
        /// <param name="context">Variable providing context to the observer when it is notified</param>
        public override void Attach(IObserver observer, Object context)
        {
            // The first observer is attached at once; later ones wait in _addObserverList until a
            // read completes, so the observer list is not changed while it is being notified.
            if (base.ObserverList.Count < 1)
            {
                base.Attach(observer, context);
            }
            else
            {
                foreach (ObserverContext obsCon in _addObserverList)
                {
                    if (obsCon.Observer.ID == observer.ID)
                        return;
                }
                _addObserverList.Add(new ObserverContext(observer, context));
            }

            // Polling starts when the first observer arrives, if the job is idle and enabled.
            if (State == JobState.Idle && base.ObserverList.Count == 1 && Enabled)
            {
                State = JobState.Running;
            }
        }

        /// <summary>
        /// Detach an observer to the job
        /// </summary>
        /// <param name="observer">IObserver derived interface</param>
        public override void Detach(IObserver observer, object context)
        {
            // An attach of the observer still waiting is dropped, so the later detach wins.
            _addObserverList.RemoveAll(obsCon => obsCon.Observer.ID == observer.ID);
            // While polling, removal is deferred to the end of the next read for the same reason
            // additions are.
            if (Enabled && State != JobState.Idle)
            {
                foreach (ObserverContext obsCon in _removeObserverList)
                {
                    if (obsCon.Observer.ID == observer.ID)
                        return;
                }
                _removeObserverList.Add(new ObserverContext(observer, context));
            }
            else
            {
                base.Detach(observer, context);
            }

            // With no observers left the job goes idle and stops polling.
            if (base.ObserverList.Count < 1)
            {
                State = JobState.Idle;
            }
        }

        /// <summary>
        /// Start the job running
        /// </summary>
        public override void Run()
        {
            // A Run arriving while a read is still executing is ignored.
            if (State != JobState.Executing)
            {
                // The prior state is saved so WorkerComplete can restore it; Pause and Restart
                // overwrite it while executing. The state is checked again under the lock so a
                // RunOnce on another thread cannot start a second read.
                lock (this)
                {
                    if (State == JobState.Executing)
                        return;

                    _oldState = State;
                    State = JobState.Executing;
                }

                // Address entries are rebuilt only after a port or assignment change, otherwise
                // the last set is reused.
                if (_resetFlag)
                {
                    lock (this)
                    {
                        _arguments.AddressList.Clear();
                        IBlock block;
                        int address;
                        foreach (Port port in _portsList)
                        {
                            block = (_domain as Domain).BlockList.GetBlock(port.BlockNumber);
                            // Ports of blocks not assigned for reading are skipped.
                            if ((block != null) && block.get_IsAssigned(Utilities.ConfigType.Read))
                            {
                                address = (int)port.GetAddress();
                                if (address > 0)
                                {
                                    _arguments.GetEntry(address).AddPort(
                                        port.BlockNumber,
                                        port.PortNumber,
                                        port.PortType,
                                        port.ByteCount);
                                }
                            }
                        }
                        _resetFlag = false;
                    }
                }

                // With nothing to read the state is restored at once, because no completion event
                // will come to do it.
                if (_arguments.AddressList.Count > 0)
                    _manager.StartWorker(true);
                else
                    State = _oldState;
            }
        }

        /// <summary>
        /// Start the job running once.
        /// </summary>
        public override void RunOnce()
        {
            // Always rebuilds the address entries and starts the worker, even when none are found.
            if (State != JobState.Executing)
            {
                lock (this)
                {
                    if (State == JobState.Executing)
                        return;

                    _oldState = State;
                    State = JobState.Executing;

                    _arguments.AddressList.Clear();
                    IBlock block;
                    int address;
                    foreach (Port port in _portsList)
                    {
                        block = (_domain as Domain).BlockList.GetBlock(port.BlockNumber);
                        if ((block != null) && block.get_IsAssigned(Utilities.ConfigType.Read))
                        {
                            address = (int)port.GetAddress();
                            if (address > 0)
                            {
                                _arguments.GetEntry(address).AddPort(
                                    port.BlockNumber,
                                    port.PortNumber,
                                    port.PortType,
                                    port.ByteCount);
                            }
                        }
                    }
                }

                _manager.StartWorker(true);
            }
        }

        /// <summary>
        /// Halt the execution of the job
        /// </summary>
        public override void Halt()
        {
            Utils.AddEventForTesting(string.Format("ReadSelectedPortsJob::Halt on thread {0}::{1}",
                Thread.CurrentThread.Name, Thread.CurrentThread.ManagedThreadId));
            // _oldState is also set to Dead so a completion still pending cannot bring back a live
            // state.
            State = JobState.Dead;
            _oldState = JobState.Dead;
            if ((_manager != null) &&
                _manager.IsWorkerBusy)
            {
                Utils.AddEventForTesting("Halt ReadSelectedPortsJob");
                _manager.StopWorkerAndWait();
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public override bool Pause()
        {
            bool returnValue = true;
            // A read in progress is not interrupted; the job goes to Paused when WorkerComplete
            // restores _oldState.
            if (State == JobState.Executing)
            {
                _oldState = JobState.Paused;
            }
            else
            {
                returnValue = base.Pause();
            }
            return returnValue;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public override bool Restart()
        {
            bool returnValue = true;
            // During a read the restart is deferred the same way, landing on Running when the read
            // completes.
            if (State == JobState.Executing)
            {
                _oldState = JobState.Running;
            }
            else
            {
                returnValue = base.Restart();
            }
            return returnValue;
        }
        #endregion Public Methods

        #region Protected Methods
        protected void Initialize()
        {
            _portsList = new List<Port>();
            _addObserverList = new List<ObserverContext>();
            _removeObserverList = new List<ObserverContext>();

            TaskArguments taskArguments = new TaskArguments(_domain, new List<AddressEntry>());
            _arguments = taskArguments;
            _manager = new AsyncManager<string, bool>(string.Format("{0}::{1}", "ReadSelectedPortsJob", JobID),
                                                      new ReadPortsAsync(taskArguments));
            _manager.WorkerDone += WorkerComplete;

            (_domain as Domain).OnBlockAssignmentChanged += OnBlockAssignmentChanged;
			(_domain as Domain).OnPortAssignmentChanged += OnPortAssignmentChanged;
            (_domain as Domain).OnStateChange += OnStateChanged;

			// The starting device state is recorded so OnStateChanged only reacts to real
			// transitions.
			_currentState = (_domain as Domain).CurrentControllerState.State;
            State = JobState.Running;
        }

        protected virtual void GetAppSettings()
        {
			System.TimeSpan interval = System.TimeSpan.FromMilliseconds(UserSettings.Get().AppConfigView.SelectedRefreshRate);
			Interval = interval;
            // A refresh rate of zero disables polling.
            Enabled = (Interval.Ticks > 0);
        }

		private void Cleanup()
        {
            // Marked Dead first so a completion racing with disposal skips notifying and stops
            // restoring state.
            State = JobState.Dead;

            if (_domain != null)
            {
                (_domain as Domain).OnBlockAssignmentChanged -= OnBlockAssignmentChanged;
                (_domain as Domain).OnPortAssignmentChanged -= OnPortAssignmentChanged;
                (_domain as Domain).OnStateChange -= OnStateChanged;
                _domain = null;
            }

            if (_manager != null)
            {
                // Unhooked before the worker is killed and disposed so no completion runs against
                // cleared lists.
                _manager.WorkerDone -= WorkerComplete;
                if (_manager.IsWorkerBusy)
                {
                    _manager.KillWorker();
                }
                _manager.Dispose();
            }

            if (_portsList != null)
            {
                foreach (IDisposable port in _portsList)
                {
                    if (port != null)
                        port.Dispose();
                }

                _portsList.Clear();

                if (_portsList as IDisposable != null)
                    (_portsList as IDisposable).Dispose();
                _portsList = null;
            }

            if (_arguments != null)
            {
                _arguments.Dispose();
                _arguments = null;
            }

            if (_addObserverList != null)
            {
                _addObserverList.Clear();
                if (_addObserverList as IDisposable != null)
                    (_addObserverList as IDisposable).Dispose();
                _addObserverList = null;
            }

            if (_removeObserverList != null)
            {
                _removeObserverList.Clear();
                if (_removeObserverList as IDisposable != null)
                    (_removeObserverList as IDisposable).Dispose();
                _removeObserverList = null;
            }
        }

        /// <summary>
        /// Event handler for block assignment changes
        /// </summary>
        /// <param name="blockName">Name of the block</param>
        private void OnBlockAssignmentChanged(string blockName)
        {
            // Assignment changes only mark the read list for rebuilding; the rebuild happens on
            // the next Run.
            _resetFlag = true;
        }

		/// <summary>
		/// Event handler for port assignment changes
		/// </summary>
		/// <param name="blockName">Name of the block</param>
		private void OnPortAssignmentChanged(string blockName, string portName)
		{
			_resetFlag = true;
		}

		/// <summary>
        /// Event handler for controller state changes.
        /// </summary>
        /// <param name="newState">new controller state</param>
        private void OnStateChanged(ControllerState newState)
        {
            var currentState = _currentState;
            if (currentState != newState.State)
            {
                switch (newState.State)
                {
                    case DeviceState.Offline:
                        Pause();
                        break;
                    case DeviceState.OnlinePassword:
                    case DeviceState.OnlineNoPassword:
                        // Restarts only on entry from a non-online state; a switch between the two
                        // online states keeps polling as is.
                        if ((currentState < DeviceState.OnlinePassword) ||
                            (currentState > DeviceState.OnlineNoPassword))
                        {
                            Restart();
                        }
                        break;
                    // Any other state pauses polling like Offline.
                    default:
                        Pause();
                        break;
                }
                _currentState = newState.State;
            }
        }

        /// <summary>
        /// Callback method for the Async Manager worker complete event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void WorkerComplete(object sender, WorkerDoneEventArgs<bool> e)
        {
            // Completion after Halt or disposal leaves the state Dead, so nothing below runs.
            if (State == JobState.Executing)
            {
                // Deferred detaches run before deferred attaches, so an observer removed and added
                // again during one read stays attached.
                foreach (ObserverContext obsCon in _removeObserverList)
                {
                    base.Detach(obsCon.Observer, obsCon.Context);
                }
                _removeObserverList.Clear();

                foreach (ObserverContext obsCon in _addObserverList)
                {
                    base.Attach(obsCon.Observer, obsCon.Context);
                }
                _addObserverList.Clear();

                foreach (ObserverContext obsCon in base.ObserverList)
                {
                    if (obsCon.Observer != null && State != JobState.Dead)
                        obsCon.Observer.Notify(obsCon.Context);
                }

                // Settings are reread after every read so a changed refresh rate applies to the
                // next one.
                GetAppSettings();

                // Checked again because an observer's Notify may have halted the job.
                if (State == JobState.Executing)
                {
                    State = _oldState;
                    OnTaskComplete(this.JobID);
                }

                UpdateExecutionTime();
            }
        }
        #endregion Protected Methods

        #region IDisposable Members
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose([MarshalAs(UnmanagedType.U1)]bool disposing)
        {
            // Both branches call Cleanup and then always dispose the base, even when Cleanup
            // throws.
            if (disposing)
            {
                try
                {
                    Cleanup();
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
                    Cleanup();
                }
                finally
                {
					base.Dispose(false);
				}
            }
        }
        #endregion
    }

    /// <summary>
    /// Derived from ReadSelectedPortsJob to specifically handle meter port reads.  This class
    /// utilizes ConfigSettings library to query the meter refresh rate and determine if the 
    /// meter refresh is enabled.
    /// </summary>
    public sealed class ReadMeteringPorts : ReadSelectedPortsJob
    {
        #region Construction and Destruction
        internal ReadMeteringPorts(App.IDomain domain)
            : base(domain)
        {
            // The base constructor already called the overridden GetAppSettings; this second call
            // repeats it after this constructor's own setup.
            bool isConstructed = false;
            try
            {
                GetAppSettings();
                isConstructed = true;
            }
            finally
            {
                if (!isConstructed)
                    base.Dispose(true);
            }
        }
        #endregion Construction and Destruction

        #region Protected Methods
        protected sealed override void GetAppSettings()
        {
            System.TimeSpan interval = System.TimeSpan.FromMilliseconds(UserSettings.Get().Core.MeterRefreshInterval);
            Interval = interval;
            Enabled = UserSettings.Get().Core.MeterRefreshEnabled;
            // Metering needs both the enable setting and a positive interval.
            Enabled = Enabled && (Interval.Ticks > 0);
        }
        #endregion Protected Methods

        #region IDisposable Members
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)]bool disposing)
        {
            if (disposing)
            {
				base.Dispose(true);
            }
            else
            {
				base.Dispose(false);
            }
        }
        #endregion
    }
}
