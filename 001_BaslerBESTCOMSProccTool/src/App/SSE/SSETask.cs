using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using ccAccess.CAccess;
using Basler.TracerX;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.BESTCOMSPro.Utilities.Events;
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.App.SSE
{
    /// <summary>
    /// Task class for SSE retrieval and processing within AXS4 BESTCOMSAssist.
    /// This class is intended to be a singleton.  The singleton instance will
    /// be a member of Domain.  There will be instance(s) of TaskArguments class
    /// for each active STD connection.
    /// </summary>
    public class SSETask: IDisposable
    {
        /// <summary>Reference to the IDomain that this task executes within</summary>
        private IDomain _domain;
        /// <summary>SSE block as a temporary variable.</summary>
        private IBlock _block;
        /// <summary>Instance of TaskArguments class to return to worker thread.</summary>
        private TaskArguments _arguments;
        /// <summary>Instance of AsyncManager used to manage the execution of the worker thread.</summary>
        private AsyncManager<TaskProgress, bool> _manager;

        // SSE Block Constants
        private static string SSE_HDR = "SSE_HDR";

        // State and Block
        private bool _isAssigned;
        private DeviceState _currentState;

        // List of callers
        private List<object> _contextList;
        private int _activeSubscriberCount;

        /// <summary>
        /// Sets up the worker for the block over the header table the device gives for it, and
        /// follows the device state and the block's assignment.
        /// </summary>
        internal SSETask(IDomain domain, IBlock block)
        {
            _domain = domain;
            _block = block;
            _contextList = new List<object>();
            int start, end;
            Domain.FindTable(domain, SSE_HDR, out start, out end);
            _arguments = new TaskArguments(domain, block, start, end, this);
            _manager = new AsyncManager<TaskProgress, bool>("SSETask", new SseWorker(_arguments));
            _manager.WorkerProgress += WorkerProgress;
            _manager.WorkerDone += WorkerComplete;
            _isAssigned = block.get_IsAssigned(ConfigType.RunningConfig);
            _currentState = domain.CurrentControllerState.State;
            ((Domain)_domain).OnStateChange += OnStateChanged;
            ((Domain)_domain).OnAssignmentChanged += OnAssignmentChanged;
            // A block made while the device already runs sees no state change: its worker starts now.
            StartTask(_currentState);
        }


        /// <summary>
        /// Event raised when SSE header data is available for display or viewing.
        /// </summary>
        internal event DataAvailableHandler OnDataAvailable;

        /// <summary>Standard lost connection task cleanup.</summary>
        private void Cleanup()
        {
            // Reused for the manager and then for the context list.
            IDisposable disposable;

            if (_manager != null)
            {
                // Unhook progress first so no callback reaches this task while the worker is
                // stopping.
                _manager.WorkerProgress -= WorkerProgress;

                AsyncManager<TaskProgress, bool> manager = _manager;
                if ((manager != null) && (manager.IsWorkerBusy))
                {
                    // Waits for the worker to stop before disposing the manager beneath it.
                    _manager.StopWorkerAndWait();
                    Utils.AddEventForTesting("Stop SSE Task.");
                }

                disposable = (IDisposable)_manager;
                if (disposable != null)
                    disposable.Dispose();
                _manager = null;
            }

            // Unsubscribing before clearing the reference stops domain events from calling back
            // into a torn-down task.
            if (_domain != null)
            {
                ((Domain)_domain).OnStateChange -= OnStateChanged;
                ((Domain)_domain).OnAssignmentChanged -= OnAssignmentChanged;
                _domain = null;
            }

            if (_arguments != null)
            {
                _arguments.Dispose();
                _arguments = null;
            }

            if (_contextList != null)
            {
                _contextList.Clear();

                disposable = _contextList as IDisposable;
                if (disposable != null)
                    disposable.Dispose();
                _contextList = null;
            }

            // Cleared last because the domain handlers above read the block; once null, a late
            // state or assignment event would throw.
            _block = null;
        }
        /// <summary>
        /// Callback function let's us know when the device's state has changed.
        /// </summary>
        /// <param name="newState"></param>
        private unsafe void OnStateChanged(ControllerState newState)
        {
            DeviceState lastState;
            AsyncManager<TaskProgress, bool> manager;

            // Repeated notifications of the same state are ignored.
            if (_currentState != newState.State)
            {
                lastState = _currentState;
                switch (newState.State)
                {
                    case DeviceState.ExecutingApplication:
                    case DeviceState.ExecutingBlocks:
                        // If the state was changed to running, start the task.
                        if (lastState != DeviceState.ExecutingApplication && lastState != DeviceState.ExecutingBlocks)
                        {
                            StartTask(newState.State);
                        }

                        break;

                    // Any non-running state stops the worker and then signals the document for
                    // this block with a flag of 1.
                    default:
                        manager = _manager;
                        if ((manager != null) && (manager.IsWorkerBusy))
                        {
                            _manager.StopWorkerAndWait();
                            Utils.AddEventForTesting("Stop SSE Task.");
                        }
                        Module1.AdminDocBlockDataChanged(_domain.GetDocument(), (ushort)_block.BlockNumber, 1);
                        break;
                }

                // Recorded after acting, so StartTask above still sees the earlier state only
                // through lastState.
                _currentState = newState.State;
            }
        }
        /// <summary>
        /// Callback function when the assignment of the port changes.  Determine
        /// if we need to stop the task or cause a call back to the UI to clear the
        /// HDR view window. 
        /// </summary>
        private unsafe void OnAssignmentChanged()
        {
            // Reads the Actual configuration, not the one currently being edited.
            bool assigned = _block.get_IsAssigned(ConfigType.Actual);
            AsyncManager<TaskProgress, bool> manager;

            // Reacts only to edges: losing the assignment stops the worker, gaining it tries to
            // start.
            if (_isAssigned && !assigned)
            {
                manager = _manager;
                if ((manager != null) && (manager.IsWorkerBusy))
                {
                    _manager.StopWorkerAndWait();
                    Utils.AddEventForTesting("Stop SSE Task.");
                }
                Module1.AdminDocBlockDataChanged(_domain.GetDocument(), (ushort)_block.BlockNumber, 1);
            }
            else if (!_isAssigned && assigned)
            {
                // StartTask checks _isAssigned, so it is updated before this call.
                _isAssigned = assigned;
                StartTask(_currentState);
            }
            _isAssigned = assigned;
        }
        /// <summary>
        /// Callback function from the WorkerThread indicating that data is available in
        /// the _NET_SSE file.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void WorkerProgress(object sender, WorkerProgressEventArgs<TaskProgress> e)
        {
            // Handlers run only when new data was read; allData tells them whether the header is
            // complete.
            if (e.ProgressData != null)
            {
                bool allData = e.ProgressData.AllDataRetrieved;
                if (e.ProgressData.DataRetrieved)
                {
                    DataAvailableHandler handler = OnDataAvailable;
                    if (handler != null)
                        handler(allData);
                }
            }
        }

        /// <summary>
        /// Callback function that the SSE worker thread is done with the task
        /// and wants to clean up.  The SSE task should not return to the same
        /// state.
        /// </summary>
        private void WorkerComplete(object sender, WorkerDoneEventArgs<bool> e)
        {
            // Worker failures are logged only; the task is not restarted.
            if (e.Exception != null)
            {
                Utils.AddExceptionToEventsLog(e.Exception, true);
            }
        }

        /// <summary>
        /// Internal method to Start the task.
        /// </summary>
        internal void StartTask(DeviceState state)
        {
            AsyncManager<TaskProgress, bool> manager = _manager;
            // Starts only when a manager exists, it is idle, the block is assigned and the device
            // is running.
            if ((manager != null) && (!manager.IsWorkerBusy) == true && _isAssigned)
            {
                // Really don't need to distinguish bwetween the two, but we will.
                if (state == DeviceState.ExecutingApplication || state == DeviceState.ExecutingBlocks)
                {
                    Utils.AddEventForTesting("Start SSE task");
                    _manager.StartWorker(true);
                }
            }
        }
        /// <summary>
        /// Internal method to stop a running task
        /// </summary>
        /// <param name="waitForComplete">True if needing to wait for the task
        /// to return to the IDLE state, false if killing the task instead.</param>
        internal void StopTask(bool waitForComplete)
        {
            // Does nothing when no worker is running.
            AsyncManager<TaskProgress, bool> manager = _manager;
            if ((manager != null) && (manager.IsWorkerBusy))
            {
                if (waitForComplete)
                {
                    _manager.StopWorkerAndWait();
                    Utils.AddEventForTesting("Stop SSE Task.");
                }
                else
                {
                    Utils.AddEventForTesting("Kill SSE Task.");
                    _manager.KillWorker();
                }
            }
        }
        /// <summary>
        /// Internal method that attaches a context (such as the SSEView) to the SSE task.
        /// </summary>
        /// <param name="context">The UI attached to the SSE task.</param>
        internal void Attach(object context)
        {
            Utils.AddEventToEventsLog("Attach SSETask");
            // Locking on this serializes list access with Detach and the count readers.
            lock (this)
            {
                if (_contextList != null && !_contextList.Contains(context))
                {
                    _contextList.Add(context);

                    // Wraps to 0 before the increment, so the count after Int32.MaxValue is 1
                    // rather than overflowing.
                    if (_activeSubscriberCount == Int32.MaxValue)
                        _activeSubscriberCount = 0;
                    _activeSubscriberCount++;
                }
            }
        }
        /// <summary>
        /// Removes the UI context from the SSEtask.
        /// </summary>
        /// <param name="context">The UI attached to the SSE task.</param>
        internal void Detach(object context)
        {
            Utils.AddEventToEventsLog("Detach SSETask");
            lock (this)
            {
                if (_contextList != null)
                {
                    // Removing does not lower _activeSubscriberCount, so that count is of attaches
                    // made, not of current contexts.
                    _contextList.Remove(context);
                }
            }
        }
        /// <summary>
        /// Returns a true or false indicating if there are attached UI elements.
        /// False indicates that the SSEtask is no longer needed.
        /// </summary>
        /// <returns>If there are any UI elements attached to the SSE task.</returns>
        internal bool AttachedContexts()
        {
            bool attachedContexts = false;
            lock (this)
            {
                if (_contextList != null && _contextList.Count > 0)
                {
                    attachedContexts = true;
                }
            }
            return attachedContexts;
        }

        /// <summary>
        /// Returns 0 once Cleanup has cleared the list.
        /// </summary>
        internal int ActiveSubscribersCount()
        {
            int count = 0;
            lock (this)
            {
                if (_contextList != null)
                {
                    count = _activeSubscriberCount;
                }
            }
            return count;
        }

        #region IDisposable Members

        /// <summary>
        /// Both branches run Cleanup, so a finalizer path tears down the same way as an explicit
        /// Dispose.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
                Cleanup();
            else
                Cleanup();
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
