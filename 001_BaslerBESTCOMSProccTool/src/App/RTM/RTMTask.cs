/*
 * Runs a background worker that reads real-time monitoring data for one block and hands that data
 * out in batches. The constructor finds the device's header table and wraps the domain, the block
 * and that address range in TaskArguments for the worker. It also subscribes to device state and
 * block assignment changes: these start the worker when the device is executing and the block is
 * assigned, and stop it otherwise. Each progress report carries channels in a TaskProgress, and
 * while any context is attached their points are appended to a per-channel current buffer.
 * GetNextBuffer moves those points into a return buffer under the same lock, so merging and
 * draining never interleave.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;

using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Events;

using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.Config;
using Basler.BESTCOMSPro.ccTool.Commands;
using System.Runtime.ExceptionServices;

namespace Basler.BESTCOMSPro.ccTool.App.RTM
{

    /// <summary>
    /// Owns the worker and both buffers. Attach, Detach, AttachedContexts, GetNextBuffer and the
    /// progress merge all lock on this instance, so they share one monitor with the progress
    /// handler.
    /// </summary>
    public class RTMTask : IDisposable
    {
        
        /// <summary>
        /// Name of the device table whose start and end addresses are handed to the worker as its
        /// header range.
        /// </summary>
        private static string RTM_HDR = "RTM_HDR";

        private IDomain _domain;
        private IBlock _block;
        private TaskArguments _arguments;
        private AsyncManager<TaskProgress, bool> _manager;
        
        private bool _isAssigned;
        /// <summary>
        /// Last device state seen; OnStateChanged compares against it so it acts only on
        /// transitions.
        /// </summary>
        private DeviceState _currentState;

        /// <summary>
        /// Receivers attached for data; while it is empty, progress reports are not buffered.
        /// </summary>
        private List<Object> _contextList;
        /// <summary>
        /// Per-channel points gathered since the last GetNextBuffer call, filled by WorkerProgress.
        /// </summary>
        private List<RTMChannel> _currentBuffer;
        /// <summary>
        /// Reused list handed out by GetNextBuffer. Its channels are reset and disposed at the
        /// start of the next call, so callers must finish with it before asking again.
        /// </summary>
        private List<RTMChannel> _returnBuffer;

        /// <summary>
        /// Sets up the worker for the block over the header table the device gives for it, and
        /// follows the device state and the block's assignment.
        /// </summary>
        internal RTMTask(IDomain domain, IBlock block)
        {
            _domain = domain;
            _block = block;
            _contextList = new List<Object>();
            _currentBuffer = new List<RTMChannel>();
            int start, end;
            // FindTable reports the table's address range through start and end, which become the
            // worker's header bounds.
            Domain.FindTable(domain, RTM_HDR, out start, out end);
            _arguments = new TaskArguments(domain, block, start, end, this);
            _manager = new AsyncManager<TaskProgress, bool>("RTMTask", new RtmWorker(_arguments));
            _manager.WorkerProgress += WorkerProgress;
            _manager.WorkerDone += WorkerComplete;
            // The starting assignment is read from the running configuration; OnAssignmentChanged
            // later compares new readings against it.
            _isAssigned = block.get_IsAssigned(ConfigType.RunningConfig);
            _currentState = domain.CurrentControllerState.State;
            ((Domain)_domain).OnStateChange += OnStateChanged;
            ((Domain)_domain).OnAssignmentChanged += OnAssignmentChanged;
            // A block made while the device already runs sees no state change: its worker starts now.
            StartTask();
        }


        private void _Dispose()
        {
            Cleanup();
        }

        private void _Finalize()
        {
            Cleanup();
            
        }

        /// <summary>
        /// Starts the worker only when none is running, the block is assigned and the device is
        /// executing the application or its blocks; otherwise it returns with no effect, so a
        /// repeated call does nothing while the worker runs.
        /// </summary>
        internal void StartTask()
        {
            DeviceState currentState = _domain.CurrentControllerState.State;

            if (_manager != null && !_manager.IsWorkerBusy && _isAssigned)
            {
                if (currentState == DeviceState.ExecutingApplication || currentState == DeviceState.ExecutingBlocks)
                {
                    Utils.AddEventForTesting("Start RTM task");
                    // clear the out buffer
                    if (_currentBuffer == null)
                        _currentBuffer = new List<RTMChannel>();

                    // Channels are emptied but kept, so the IONumber slots seeded by the first
                    // progress report stay in place for the new run.
                    foreach (RTMChannel c in _currentBuffer)
                    {
                        c.Reset();
                    }
                    _manager.StartWorker(true);
                }
            }
        }

        /// <summary>
        /// Does nothing when no worker is running. With waitForComplete the call blocks until the
        /// worker stops; otherwise the worker is killed without waiting.
        /// </summary>
        internal void StopTask(bool waitForComplete)
        {
            if (_manager != null && _manager.IsWorkerBusy)
            {
                if (waitForComplete)
                {
                    Utils.AddEventForTesting("Stop RTM Task.");
                    _manager.StopWorkerAndWait();
                }
                else
                {
                    Utils.AddEventForTesting("Kill RTM Task.");
                    _manager.KillWorker();
                }
            }
        }

        /// <summary>
        /// Registers a receiver once: a context already in the list is not added twice, and after
        /// Cleanup the list is null and the call is ignored.
        /// </summary>
        internal void Attach(Object context)
        {
            lock (this)
            {
                if (_contextList != null && !_contextList.Contains(context))
                {
                    _contextList.Add(context);
                }
            }
        }

        /// <summary>
        /// Removing a context that is not in the list leaves the list unchanged.
        /// </summary>
        internal void Detach(Object context)
        {
            lock (this)
            {
                if (_contextList != null)
                {
                    _contextList.Remove(context);
                }
            }
        }

        /// <summary>
        /// True while at least one context is attached; false after Cleanup.
        /// </summary>
        internal bool AttachedContexts()
        {
            bool attached = false;

            lock (this)
            {
                if (_contextList != null)
                {
                    if (_contextList.Count > 0)
                        attached = true;
                }
            }

            return attached;
        }

        /// <summary>
        /// Hands out everything buffered since the previous call and empties the current buffer in
        /// one locked step, so a progress report cannot slip points in between copying and
        /// resetting.
        /// </summary>
        internal List<RTMChannel> GetNextBuffer()
        {
            System.Threading.Monitor.Enter(this);

            if (_returnBuffer == null)
                _returnBuffer = new List<RTMChannel>();

            try
            {
                // The channels handed out last time are emptied and disposed here, which is why
                // the list from the previous call must no longer be in use.
                foreach (RTMChannel c in _returnBuffer)
                {
                    c.Reset();

                    if (c is IDisposable)
                        ((IDisposable)c).Dispose();
                }
                _returnBuffer.Clear();

                if (_currentBuffer != null)
                {
                    RTMChannel copy;
                    foreach (RTMChannel c in _currentBuffer)
                    {
                        // The copy constructor gives the copy empty point lists, so data and
                        // sequence numbers are copied explicitly. Example: a channel holding
                        // sequence numbers 1 to 4 yields a copy holding 1 to 4, and the original
                        // is then reset to empty.
                        copy = new RTMChannel(c);
                        copy.Data.AddRange(c.Data);
                        copy.SequenceNumbers.AddRange(c.SequenceNumbers);
                        _returnBuffer.Add(copy);
                        c.Reset();
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }

            // The same list object is returned on every call.
            return _returnBuffer;
        }

        internal event DataAvailableHandler OnDataAvailable;

        /// <summary>
        /// Tears down in dependency order. The progress handler is detached first so no report is
        /// merged during shutdown. The worker is stopped and waited for before the arguments it was
        /// built with are disposed. Then the domain events are dropped and both buffers are reset
        /// and disposed. Fields are nulled, so a second call finds nothing to do.
        /// </summary>
        private void Cleanup()
        {
            if (_manager != null)
            {
                _manager.WorkerProgress -= WorkerProgress;

                if (_manager != null && _manager.IsWorkerBusy)
                {
                    Utils.AddEventForTesting("Stop RTM Task.");
                    _manager.StopWorkerAndWait();
                }

                if (_manager is IDisposable)
                    ((IDisposable)_manager).Dispose();

                _manager = null;
            }

            if (_domain != null)
            {
                _domain.OnStateChange -= OnStateChanged;
                _domain.OnAssignmentChanged -= OnAssignmentChanged;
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
                if (_contextList is IDisposable)
                    ((IDisposable)_contextList).Dispose();
                _contextList = null;
            }

            if (_currentBuffer != null)
            {
                foreach (RTMChannel c in _currentBuffer)
                {
                    c.Reset();
                    if (c is IDisposable)
                        ((IDisposable)c).Dispose();
                }
                if (_currentBuffer is IDisposable)
                    ((IDisposable)_currentBuffer).Dispose();
                _currentBuffer = null;
            }

            if (_returnBuffer != null)
            {
                foreach (RTMChannel c in _returnBuffer)
                {
                    c.Reset();
                    if (c is IDisposable)
                        ((IDisposable)c).Dispose();
                }
                if (_returnBuffer is IDisposable)
                    ((IDisposable)_returnBuffer).Dispose();
                _returnBuffer = null;
            }
        }

        /// <summary>
        /// Acts only when the state differs from the last one seen. Entering an executing state
        /// starts the worker unless the previous state already lay between ExecutingApplication and
        /// ExecutingBlocks by enum value; any other new state stops the worker and waits.
        /// </summary>
        private void OnStateChanged(ControllerState newState)
        {
            DeviceState oldState = _currentState;

            if (oldState != newState.State)
            {
                switch (newState.State)
                {
                    case DeviceState.ExecutingApplication:
                    case DeviceState.ExecutingBlocks:
                        if (oldState < DeviceState.ExecutingApplication || oldState > DeviceState.ExecutingBlocks)
                            StartTask();
                        break;
                    default:
                        if (_manager != null && _manager.IsWorkerBusy)
                        {
                            Utils.AddEventForTesting("Stop RTM Task.");
                            _manager.StopWorkerAndWait();
                        }
                        break;
                }
                // Recorded after acting, so the next notification compares against this state.
                _currentState = newState.State;
            }
        }

        private void OnAssignmentChanged()
        {
            // Start or stop only on a change in assignment state; _isAssigned is updated
            // before starting and afterwards so the next call compares against this result.
            bool bAssigned = _block.get_IsAssigned(ConfigType.RunningConfig);

            // Assigned to unassigned: a running worker is stopped and waited for.
            if (_isAssigned && (!bAssigned))
            {
                if (_manager != null && _manager.IsWorkerBusy)
                {
                    Utils.AddEventForTesting("Stop RTM Task.");
                    _manager.StopWorkerAndWait();
                }
            }
            else if (!_isAssigned && bAssigned)
            {
                // Set before StartTask because StartTask refuses to start while _isAssigned is
                // false.
                _isAssigned = bAssigned;
                StartTask();
            }

            _isAssigned = bAssigned;
        }

        /// <summary>
        /// Merges a progress report into the current buffer only while a context is attached. When
        /// the buffer is empty, the first report seeds one empty channel copy per reported channel.
        /// Reports are then appended by matching IONumber, and a reported channel with no match is
        /// dropped. Example: buffered channel 3 holding sequence numbers 1 and 2, plus a report of
        /// 3 and 4 for channel 3, ends up holding 1 to 4.
        /// </summary>
        private void WorkerProgress(object sender, WorkerProgressEventArgs<TaskProgress> e)
        {
            if (e.ProgressData != null && AttachedContexts())
            {
                lock (this)
                {
                    if (_currentBuffer.Count == 0)
                    {
                        foreach (RTMChannel c in e.ProgressData.Channels)
                        {
                            // The seeded copies start without points, so the loop below adds this
                            // report's points once, without duplicating them.
                            _currentBuffer.Add(new RTMChannel(c));
                        }
                    }

                    foreach (RTMChannel ch in e.ProgressData.Channels)
                    {
                        if (ch.SequenceNumbers.Count > 0)
                        {
                            foreach (RTMChannel c in _currentBuffer)
                            {
                                if (c.IONumber == ch.IONumber)
                                {
                                    c.SequenceNumbers.AddRange(ch.SequenceNumbers);
                                    c.Data.AddRange(ch.Data);
                                    break;
                                }
                            }
                        }
                        // Each reported channel is emptied after merging, whether or not it had
                        // points.
                        ch.Reset();
                    }
                }
            }
        }

		/// <summary>
		/// Log exceptions
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
        private void WorkerComplete(object sender, WorkerDoneEventArgs<bool> e)
        {
            // Only a failure is recorded; the worker's bool result is not used.
            if (e.Exception != null)
            {
                Utils.AddExceptionToEventsLog(e.Exception, true);
            }
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
           
            // Both branches end in Cleanup.
            if (disposing)
            {
                this._Dispose();
            }
            else
            {
                this._Finalize();
            }
        }

        /// <summary>
        /// Performs application-defined tasks associated with freeing, releasing, or 
        /// resetting unmanaged resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

    }

    /// <summary>
    /// Carries what the worker needs: the domain, the block, the header table's address range and
    /// the owning task. Disposing only drops the references, so afterwards the domain, block and
    /// owner read as null while the addresses remain.
    /// </summary>
    class TaskArguments : IDisposable
    {
        private IDomain _domain;
        private IBlock _rtBlock;
        private int _headerStartAddress;
        private int _headerEndAddress;
        private RTMTask _owner;

        internal TaskArguments(IDomain domain, IBlock block, int headerStartAddress, int headerEndAddress, RTMTask owner)
        {
            _domain = domain;
            _rtBlock = block;
            _headerStartAddress = headerStartAddress;
            _headerEndAddress = headerEndAddress;
            _owner = owner;
        }

        private void _Dispose()
        {
            _domain = null;
            _rtBlock = null;
            _owner = null;
        }

        private void _Finalize()
        {
            _domain = null;
            _rtBlock = null;
            _owner = null;
        }

        internal IDomain GetDomain()
        {
            return _domain;
        }

        internal IBlock Block
        {
            get { return _rtBlock; }
        }

        internal int HeaderStartAddress
        {
            get { return _headerStartAddress; }
        }

        internal int HeaderEndAddress
        {
            get { return _headerEndAddress; }
        }

        internal RTMTask OwningTask
        {
            get { return _owner; }
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            
            if (disposing)
            {
                this._Dispose();
            }
            else
            {
                this._Finalize();
            }
        }

        /// <summary>
        /// Performs application-defined tasks associated with freeing, releasing, or 
        /// resetting unmanaged resources.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Holds the channels that one progress report carries. Reset empties each channel and then the
    /// list under a lock; after Dispose, Channels returns null.
    /// </summary>
    class TaskProgress : IDisposable
    {
        private List<RTMChannel> _channels;

        public TaskProgress()
        {
            _channels = new List<RTMChannel>();
        }

        private void _Dispose()
        {
            if (_channels != null)
            {
                Reset();
                if(_channels is IDisposable)
                    ((IDisposable)_channels).Dispose();            
                _channels = null;
            }
        }

        private void _Finalize()
        {
            if (_channels != null)
            {
                Reset();
                if (_channels is IDisposable)
                    ((IDisposable)_channels).Dispose();
                _channels = null;
            }
        }

        public List<RTMChannel> Channels
        {
            get
            {
                return _channels;
            }
        }

        public void Reset()
        {
            lock (this)
            {
                foreach (RTMChannel c in _channels)
                {
                    c.Reset();
                }

                _channels.Clear();
            }
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            
            if (disposing)
            {
                this._Dispose();
            }
            else
            {
                this._Finalize();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
