/*
 * Handles the SSE logger block. When the connection uses a direct, TCP or Modbus link, Initialize
 * creates a background SSETask, and this block passes the task's data-available callbacks on to
 * its own OnDataAvailable subscribers. Other code talks to the task through flags (RefreshPending,
 * ResetPending, TaskState), and each of these is read and written under a lock on this instance.
 * The block reads the RAM-configuration values of the SSE_TRIGGER input and the SSE_DONE output.
 * Setting IsBusy writes a busy marker into native structures and moves TaskState between GET_DATA
 * and POLL. Dispose unsubscribes from the task and disposes it before the base cleanup runs.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.GUI;
using Basler.BESTCOMSPro.ccTool.App.SSE;
using Basler.TracerX;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public sealed class SseBlock : BaseLoggerBlock
    {
        /// <summary>
        /// Stays null when the connection method is not one of the four listed in Initialize, so
        /// every member that uses it checks for null first.
        /// </summary>
        private SSETask _task;

        #region Events and Event Handlers

        //==========================================================================
        // Use to notify subscribers to this Task
        //==========================================================================
        public event SseDataAvailableHandler OnDataAvailable;
       
        #endregion Event Handlers

        #region Properties
        /// <summary>
        /// Reports true no matter what the trigger or done state is.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public sealed override bool IsRunning()
        {
            return true;
        }
        #endregion Properties


        #region constructors
        //==============================================================================================
        // Constructor for block provided with name and index
        //==============================================================================================
        internal unsafe SseBlock(CProgramBlock* block, IDomain domain, ConfigType config)
            : base((CProgramBlock*)block, domain, config, LoggerType.SSE) { }
        #endregion constructors

        #region Private methods
        //================================================================================================
        // Dispose SSE task object
        //================================================================================================
        private void DisposeSseTask()
        {
            // Removing the handler before disposal means a callback the task raises afterwards no
            // longer reaches DataAvailable on this block.
            if (this._task != null)
            {
                // Unsubscribe to events from SseTask before disposing
                this._task.OnDataAvailable -= DataAvailable;

                IDisposable task = this._task;
                if (task != null)
                    task.Dispose();
            }
        }
        #endregion Private Methods

        #region Internal Methods
        //==============================================================================================
        // Get the trigger Bit (SSE_TRIGGER port value) for RAM config from firmware domain
        //==============================================================================================
        private static string SSE_TRIGGER_PORT = "SSE_TRIGGER";
        /// <summary>
        /// SSE_TRIGGER is looked up among the inputs and SSE_DONE among the outputs, and both
        /// lookups are by exact name.
        /// </summary>
        private static string SSE_DONE_PORT = "SSE_DONE";
        
        /// <summary>
        /// False when the block has no RAM assignment or the trigger input is missing. Otherwise
        /// any nonzero integer value counts as triggered, for example 1 gives true and 0 gives
        /// false.
        /// </summary>
        internal bool IsTriggered
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {

                bool isTriggered = false;
                // Uses the same monitor as IsBusy, TaskState, RefreshPending, ResetPending and
                // IsDone, so a read never interleaves with one of their updates.
                lock (this)
                {
                    if (get_IsAssigned(ConfigType.RAM) == true)
                    {
                        BlockIO input = (BlockIO)GetInput(SseBlock.SSE_TRIGGER_PORT);          //case sensitive
                        if (input != null)
                        {
                            isTriggered = Convert.ToBoolean(input.GetCurrentValue(ConfigType.RAM).IntegerValue);
                        }
                      
                    }
                }
                return isTriggered;
            }
        }

        //==============================================================================================
        // Set the Busy Lock Bit, shows that the application has been taken control off
        //==============================================================================================
        unsafe internal bool IsBusy
        {
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                lock (this)
                {

                    // The native attention block may be absent. In that case only the domain's
                    // per-block task state is updated.
                    CAttnInfo* pAttn = ((CProgramBlock*)WrappedBlock)->pAttnBlk;
                    if (pAttn != null)
                    {
                        // Stores 1 for busy and 0 for not busy.
                        pAttn->byBusy = value ? 1 : 0;
                    }

                    // Set Task State info in domain
                    UInt16 blockNum = (ushort)BlockNumber;
                    ((CDataSource*)Domain.GetDocument())->SetBlockTaskState(blockNum, value ? 1 : 0);
                }

                // Busy means a trigger was found, so the task moves to collecting data. Clearing
                // it sends the task back to polling. The TaskState setter takes the lock itself.
                if (value == true)
                    TaskState = SseTaskState.GET_DATA;      // Found a SSE_TRIGGER, so do other things
                else
                    TaskState = SseTaskState.POLL;
                 
            }
        }

        //==============================================================================================
        // Current state of the background task
        //==============================================================================================
        private SseTaskState _taskState;

        /// <summary>
        /// The state the background task is in. Both reads and writes hold the instance lock.
        /// </summary>
        internal SseTaskState TaskState
        {
            get
            {
                // This starting value is always replaced by the field's value inside the lock.
                SseTaskState state = SseTaskState.UNKNOWN;
                lock (this)
                {
                    state = _taskState;
                }
                return state;
            }

            set
            {
                lock (this)
                {
                    _taskState = value;
                }
            }
        }

        //==============================================================================================
        // Notify the Task that a Refresh Attention from other than the Task is pending
        //==============================================================================================
        private bool _refreshPending;

        /// <summary>
        /// Within this class the flag is only raised, through RefreshAttention. The setter also
        /// accepts false, so a reader can clear it once the refresh is handled.
        /// </summary>
        internal bool RefreshPending
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool exitStatus = false;
                lock (this)
                {
                    exitStatus = _refreshPending;
                }
                return exitStatus;
            }

            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                lock (this)
                {
                    _refreshPending = value;
                }
            }
        }
        //==============================================================================================
        // Notify the Task that a Reset Task was requested from other than the Task is pending
        //==============================================================================================
        private bool _resetPending;

        /// <summary>
        /// Within this class the flag is only raised, through ResetEvent. The setter also accepts
        /// false.
        /// </summary>
        internal bool ResetPending
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                bool exitStatus = false;
                lock (this)
                {
                    exitStatus = _resetPending;
                }

                return exitStatus;
            }

            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                lock (this)
                {
                    _resetPending = value;
                }
            }
        }

        //==============================================================================================
        // Returns the value of the SSE_DONE port from the RAM configuration.
        //==============================================================================================
        [return: MarshalAs(UnmanagedType.U1)]
        internal bool IsDone()
        {
            // Works like IsTriggered but reads the SSE_DONE output. It returns false when the
            // block is unassigned in RAM or the output is missing.
            bool done = false;
            lock (this)
            {
               if (get_IsAssigned(ConfigType.RAM) == true)
               {
                    BlockIO input = (BlockIO)GetOutput(SseBlock.SSE_DONE_PORT);      //Case sensitive
                    if (input != null)
                    {
                        done = Convert.ToBoolean(input.GetCurrentValue(ConfigType.RAM).IntegerValue);
                    }
                }
            }
            return done;
        }

        //==============================================================================================
        // Refresh Attention with any changes made to the SSE_TRIGGER port.
        //==============================================================================================
        internal void RefreshAttention()
        {
            // Only records the request. No communication happens here, so the refresh takes effect
            // only when a reader of RefreshPending acts on it.
            RefreshPending = true;
        }

        //==============================================================================================
        // Reset Event
        //==============================================================================================
        internal void ResetEvent()
        {
            // Only records the request. The reset happens when a reader of ResetPending acts on
            // it.
            ResetPending = true;
        }

        //==============================================================================================
        // Attach to Task for being notified on completion of a background communications task.
        //==============================================================================================
        internal void Attach(Object context)
        {
            // The field is read once into a local, so the null check and the call use the same
            // reference.
            SSETask task = this._task;
            if (task != null)
            {
                // With no task, as on an unsupported connection method, the context is silently
                // ignored.
                task.Attach(context);
            }
        }
        //==============================================================================================
        // Remove Object context from list of objects that are notified about available data.
        //==============================================================================================
        internal void Detach(Object context)
        {
            SSETask task = this._task;
            if (task != null)
            {
                // With no task the call does nothing, so Detach needs no earlier Attach to be
                // safe.
                task.Detach(context);
            }
        }

        //==============================================================================================
        // Shut down the background task, and ignore requests until being asked to rebuild the task.
        //==============================================================================================
        internal void StopBackgroundTask()
        {
            SSETask task = this._task;
            if (task != null)
            {
                // Does nothing when no task was created.
                task.StopTask(true);
            }
        }

        //================================================================================================
        // Init fields to default values
        //================================================================================================
        protected sealed override void Initialize()
        {
            // Any other connection method leaves _task null. Then no background task exists, no
            // data-available callbacks are raised, and Attach, Detach and StopBackgroundTask do
            // nothing.
            switch (Domain.Connection.ConnectionParms.ConnectionMethod)
            {
                case CommMethod.COM_DIRECT:
                case CommMethod.TCP:
                case CommMethod.MODBUS_RTU:
                case CommMethod.MODBUS_TCP:
                    Utils.AddEventToEventsLog("Create SSETask");
                    // The task receives both the domain and this block. Its callback is wired to
                    // DataAvailable, and DisposeSseTask removes that handler again.
                    _task = new SSETask(Domain, this);
                    _task.OnDataAvailable += new DataAvailableHandler(DataAvailable);
                    break;
            }
        }

        /// <summary>
        /// Override base class assignment routine, so ports don't get changed
        /// </summary>
        protected sealed override void AssignAllPorts()
        {
            // Returns at once, so ports keep their current assignments and no assignment-change
            // notification is raised.
            return;
        }

        //==============================================================================================
        // Used to communicate task completion notice to objects using this SSETask
        //==============================================================================================
        private void DataAvailable([MarshalAs(UnmanagedType.U1)] bool allDataAvailable)
        {
            // The handler is copied to a local, so a subscriber removed between the null check and
            // the call cannot cause a null invocation. The allDataAvailable flag is passed on
            // unchanged.
            SseDataAvailableHandler handler = OnDataAvailable;
            if (handler != null)
            {
                handler(allDataAvailable);
            }
        }
        #endregion Internal Methods

        #region Protected Methods

        //================================================================================================
        // Performs explicit and garbage collector cleanup when being disposed of.
        //================================================================================================
        [HandleProcessCorruptedStateExceptions]
        protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            // Only the explicit disposal path touches the task. The finalizer path goes straight
            // to the base, following the standard dispose pattern.
            if (disposing)
            {
                try
                {
                    DisposeSseTask();           // Destroy the task if still hanging around
                }
                finally
                {
                    // Sits in finally, so base cleanup still runs if unsubscribing or disposing
                    // the task throws.
                    base.Dispose(true);
                }
            }
            else
            {
                base.Dispose(false);
            }
        }
        #endregion Protected Methods
    }
}
