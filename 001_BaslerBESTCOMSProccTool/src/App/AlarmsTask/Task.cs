using System;
using System.Linq;
using Basler.TracerX;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Events;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    /// <summary>
    /// Reads active alarms in the background only while the device is executing. Each read is
    /// forwarded to listeners and to the history task.
    /// </summary>
    public sealed class Task : IDisposable
    {
        #region Private members

        /// <summary>
        /// Declare a logger for this class.
        /// </summary>
        static private Logger log = Logger.GetLogger("ccTool.App.AlarmsTask.Task");

        /// <summary>
        /// Name for the Active Alarms header on the device. This name is used
        /// to read the alarm header and to get the start/end address of the header.
        /// </summary>
        private static string ALARMS_CONTROL = "ALARM_CTRL";

        private static string MAIN_STATES = "MAIN STATES";

        private IDomain _domain;

        /// <summary>
        /// The task to read the alarms from the connected device.
        /// </summary>
        private AsyncManager<TaskProgress, bool> _manager;

        private TaskArguments _arguments;

        private DeviceState _currentState;

        private AlarmHistoryTask _historyTask;

        #endregion
        #region Public methods and properties

        /// <summary>
        /// The task of a device that has an alarm log: its worker reads the log named by the
        /// ALARM_CTRL table and the alarm count of the MAIN STATES table. It runs while the device
        /// executes.
        /// </summary>
        internal Task(IDomain domain)
        {
            _domain = domain;
            TableEntry control = null, states = null;
            foreach (TableEntry entry in ((Domain)domain).TablesList)
            {
                if (entry != null && entry.Name == ALARMS_CONTROL) control = entry;
                if (entry != null && entry.Name == MAIN_STATES) states = entry;
            }
            _currentState = ((Domain)domain).CurrentControllerState.State;
            ((Domain)domain).OnStateChange += new StateChangeHandler(OnStateChanged);
            if (control == null || states == null) return;
            _arguments = new TaskArguments(domain, control.StartAddress, control.EndAddress, states.StartAddress);
            _manager = new AsyncManager<TaskProgress, bool>("AlarmsTask", new AlarmsWorker(_arguments));
            _manager.WorkerProgress += new EventHandler<WorkerProgressEventArgs<TaskProgress>>(WorkerProgress);
            _manager.WorkerDone += new EventHandler<WorkerDoneEventArgs<bool>>(WorkerComplete);
            StartTask();
        }

        /// <summary>
        /// Notification for each time data is read from the device.
        /// </summary>
        internal event DataAvailableHandler OnDataAvailable;

        /// <summary>
        /// Stop task events until next call to StartTask (this)
        /// </summary>
        internal void EndTask()
        {
            if (_historyTask != null)
            {
                _historyTask.StopTask(true);
            }

            if (_manager != null && _manager.IsWorkerBusy)
            {
                log.Verbose("Stop Alarms Task.");
                _manager.StopWorkerAndWait();
            }
        }

        #endregion
        #region IDisposable Members

        private void DisposeManagedResources()
        {
            if (_manager != null)
            {
                // Unsubscribes before stopping, so no progress event arrives while teardown is
                // running.
                _manager.WorkerProgress -= new EventHandler<WorkerProgressEventArgs<TaskProgress>>(WorkerProgress);

                if (_manager != null && _manager.IsWorkerBusy)
                {
                    log.Verbose("Stop Alarms Task.");
                    _manager.StopWorkerAndWait();
                }

                if (_manager != null)
                {
                    _manager.Dispose();
                }
            }

            ((Domain)_domain).OnStateChange -= new StateChangeHandler(OnStateChanged);

            var freeTaskArgs = _arguments as IDisposable;
            if (freeTaskArgs != null)
            {
                freeTaskArgs.Dispose();
            }

            if (_historyTask != null)
            {
                _historyTask.StopTask(true);
                if (_historyTask != null)
                {
                    _historyTask.Dispose();
                }
            }
        }

        protected void Dispose(bool disposing)
        {
            if (disposing)   // call from Dispose
            {
                DisposeManagedResources();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
        #region Private functions

        #region Task Control Functions
        /// <summary>
        /// Task to start the process to read the alarms from the connected device.
        /// </summary>
        internal void StartTask()
        {
            DeviceState currentState = ((Domain)_domain).CurrentControllerState.State;
            if (_manager != null && !_manager.IsWorkerBusy)
            {
                // Read alarms only if the device is connected and executing
                if (currentState == DeviceState.ExecutingApplication ||
                    currentState == DeviceState.ExecutingBlocks)
                {
                    log.Verbose("Start Alarms task");
                    _manager.StartWorker(true);
                }
            }
        }

        /// <summary>
        /// Internal to end the task to stop reading alarms from the device.
        /// </summary>
        internal void StopTask(bool waitForComplete)
        {
            if (_manager != null && _manager.IsWorkerBusy)
            {
                if (waitForComplete)
                {
                    log.Verbose("Stop Alarms Task.");
                    _manager.StopWorkerAndWait();
                }
                else
                {
                    log.Verbose("Kill Alarms Task.");
                    _manager.KillWorker();
                }
            }
        }
        #endregion

        #region Manager events

        /// <summary>
        /// Acts only on real state changes. Moving between the two executing states keeps the
        /// running worker. Leaving execution stops and waits for it.
        /// </summary>
        private void OnStateChanged(ControllerState newState)
        {
            if (_currentState != newState.State)
            {
                switch (newState.State)
                {
                    case DeviceState.ExecutingApplication:
                    case DeviceState.ExecutingBlocks:
                        {
                            switch (_currentState)
                            {
                                case DeviceState.ExecutingApplication:
                                case DeviceState.ExecutingBlocks:
                                    // Already executing, the task has been started.
                                    break;
                                default:
                                    StartTask();
                                    break;
                            }
                        }
                        break;
                    default:
                        {
                            if (_manager != null && _manager.IsWorkerBusy)
                            {
                                log.Verbose("Stop Alarms Task.");
                                _manager.StopWorkerAndWait();
                            }
                        }
                        break;
                }
                // Updated after acting on the change, so the inner switch above compares with the
                // previous state.
                _currentState = newState.State;
            }
        }
        #endregion

        #region Worker events

        /// <summary>
        /// AlarmLog returns a fresh copy on each read. It is read once so both consumers receive
        /// the same copy.
        /// </summary>
        private void WorkerProgress(object sender, WorkerProgressEventArgs<TaskProgress> e)
        {
            if (e.ProgressData != null)
            {
                AlarmLog alarms = (AlarmLog)e.ProgressData.AlarmLog ;

                if (OnDataAvailable != null)
                {
                    OnDataAvailable(alarms);
                }
                if (_historyTask != null)
                {
                    _historyTask.AddAlarms(alarms);
                }
            }
        }

        /// <summary>
        /// Read failures are only logged. The worker is not restarted here.
        /// </summary>
        private void WorkerComplete(object sender, WorkerDoneEventArgs<bool> e)
        {
            if (e.Exception != null)
            {
                // An exception occurred while reading the alarms.
                log.Error(e.Exception);
            }
        }
        #endregion
        #endregion
    }
}
