/*
 * Owns the alarm history worker and the buffer of alarm log entries waiting to be saved. New
 * entries are appended through AddAlarms, and the worker periodically calls ReadAndClearLogs to
 * take a copy and empty the buffer. Both methods, and the sleeping flag, lock on the task object,
 * so an append and a take never interleave. The constructor builds the arguments that give the
 * worker a path back to this task and starts the worker immediately. Dispose stops a busy worker
 * and waits for it before releasing the manager and the buffer.
 */
using System;
using Basler.TracerX;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.DataLibrary;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Threading;

namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    #region AlarmHistoryTask
    /// <summary>
    /// This class is the entry point for the Alarm History Task.
    /// </summary>
    internal class AlarmHistoryTask : IDisposable
    {
        private IDomain _domain;
        private AlarmHistoryTaskArguments _arguments;
        private AsyncManager<bool, bool> _manager;
        private object _alarmLog;
        private bool _isSleeping;
        private Logger _log;

        /// <summary>
        /// Constructor 
        /// </summary>
        internal AlarmHistoryTask(IDomain domain)
        {
            _domain = domain;
            _alarmLog = null;
            _alarmLog = new AlarmLog(_domain);
            
            // The arguments carry this task, so the worker can call ReadAndClearLogs and set
            // WorkerIsSleeping.
            _arguments = new AlarmHistoryTaskArguments(_domain, this);
            _manager = new AsyncManager<bool, bool>("AlarmHistoryWorker", new AlarmHistoryWorker(_arguments));
            // The logger must exist before StartTask runs, because StartTask writes to it.
            _log = Logger.GetLogger(GetType().Name);
            StartTask();
        }

        /// <summary>
        /// Stops the worker and releases the manager, log and arguments.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                AsyncManager<bool, bool> man = _manager;
                if (man != null)
                {
                    // A busy worker is stopped and waited for before the manager is disposed.
                    if (man.IsWorkerBusy)
                        StopTask(true);
                    ((IDisposable)_manager)?.Dispose();
                }
                (_alarmLog as IDisposable)?.Dispose();
                (_arguments as IDisposable)?.Dispose();
            }
        }
        #region internal methods

        /// <summary>
        /// Called by AlarmTask when new data is available from AlarmsWorker.
        /// </summary>
        internal void AddAlarms(Object alarmLog)
        {
            // Locks on this, the same monitor that ReadAndClearLogs and WorkerIsSleeping use. When
            // the buffer is null, a new log is built from the incoming entries; otherwise the
            // entries are appended.
            System.Threading.Monitor.Enter(this);
            try
            {
                if (_alarmLog == null)
                {
                    _alarmLog = new AlarmLog(_domain, (AlarmLog)alarmLog);
                }
                else
                {
                    ((AlarmLog)_alarmLog).AddRange((AlarmLog)alarmLog);
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        internal void StartTask()
        {
            AsyncManager<bool, bool> man = _manager;
            // Starting is skipped when the worker is already busy, so repeated calls do not start
            // a second run.
            if ((man != null) && !man.IsWorkerBusy)
            {
                _log.Verbose("Start Alarm History task");
                _manager.StartWorker(true);
            }
        }

        internal void StopTask([MarshalAs(UnmanagedType.U1)] bool waitForComplete)
        {
            AsyncManager<bool, bool> man = _manager;

            if ((man != null) && man.IsWorkerBusy)
            {
                // Both branches call StopWorkerAndWait, and the sleeping flag only changes which
                // message is logged.
                if (waitForComplete && !this.WorkerIsSleeping)
                {
                    _manager.StopWorkerAndWait();
                    _log.Verbose("StopAndWait Alarm History Task.");
                }
                else
                {
                    _log.Verbose( " Stop Alarm History Task.");
                    _manager.StopWorkerAndWait();
                }
            }
        }

        /// <summary>
        /// The AlarmHistoryWorker calls this periodically to get the unsaved alarm log
        /// entries.
        /// </summary>
        internal object ReadAndClearLogs()
        {
            object alarmLog;
            AlarmLog returningLog = null;

            System.Threading.Monitor.Enter(this);
            try
            {
                // The copy and the clear happen under one lock, so an AddAlarms arriving in
                // between can neither be lost nor returned twice. The method returns null only
                // when the buffer itself is null.
                alarmLog = this._alarmLog;

                if (alarmLog != null)
                {
                    returningLog = new AlarmLog(_domain, (AlarmLog)alarmLog);
                    ((AlarmLog)_alarmLog).Clear();
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }

            return returningLog;
        }
        #endregion
        #region properties
        /// <summary>
        /// True if worker loop is sleeping.  Used by StopTask to decide how the
        /// worker is stopped.
        /// </summary>
        internal bool WorkerIsSleeping
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // Read and written under the task's monitor, the one shared with the log methods.
                bool isSleeping = false;

                System.Threading.Monitor.Enter(this);
                try
                {
                    isSleeping = _isSleeping;
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }

                return isSleeping;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    _isSleeping = value;
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }
        #endregion
        #region IDisposable Members

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }
    #endregion

    #region AlarmHistoryTaskArguments class

    /// <summary>
    /// Arguments passed to the AlarmHistoryWorker.
    /// </summary>
    internal class AlarmHistoryTaskArguments
    {
        private IDomain _domain;
        private AlarmHistoryTask _owner;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="domain">The device domain.</param>
        /// <param name="owner">The task that owns the worker.</param>
        internal AlarmHistoryTaskArguments(IDomain domain, AlarmHistoryTask owner)
        {
            // Holds nothing beyond these two references: the worker reaches the device through
            // Domain and the pending entries through OwningTask.
            _domain = domain;
            _owner = owner;
        }

        internal IDomain Domain
        {
            get { return _domain; }
        }
        
        internal AlarmHistoryTask OwningTask
        {
            get { return _owner; }
        }
    }
    #endregion
}
