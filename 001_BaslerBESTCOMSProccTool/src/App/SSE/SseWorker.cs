using System;
using System.Globalization;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.ExceptionServices;
using Basler.TracerX;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.Utilities.Worker;
using ccAccess.CAccess;
namespace Basler.BESTCOMSPro.ccTool.App.SSE
{
    /// <summary>
    /// An internal class that does the work in a SSE task.  The SSE task is started as a 
    /// seperate thread that executes within a loop until the user requests a kill or stop.
    /// A loop is executed continously with the following tasks:
    /// 1) Retrieves the SSE header information periodically.
    /// 2) Trigger SSE data retrieval.
    /// </summary>
    class SseWorker : WorkerBase<TaskArguments, TaskProgress, bool>, IDatabaseObserver
    {
        /// <summary>The common TracerX logger object (for trace, debug, and exception logging).</summary>
        private static Logger log = Logger.GetLogger("ccTool.App.SSE.SseWorker");

        /// <summary>A copy of the TaskArguments as passed through the contructor.  Object is passed to the worker thread.</summary>
        private TaskArguments _arguments;
        /// <summary>How often do we poll the SSE header from NVRAM.</summary>
        private int _headerInterval;
        /// <summary>How often do we poll SSE data from NVRAM.</summary>
        private int _dataInterval;
        /// <summary>Do we handle the display data differently if it is triggered mode vs. periodic.</summary>
        private bool _triggerState;
        /// <summary>The time format for the reading of SSE header NVRAM data.</summary>
        private string _timeFormat;

        /// <summary>
        /// Port name of the trigger input on the SSE block.
        /// </summary>
        private static string SSE_TRIGGER_PORT = "SSE_TRIGGER";
        /// <summary>Default delay of 5 seconds.</summary>
        private static int DEFAULT_DELAY = 5000;
        /// <summary>Each sub interval is 250 milli-seconds in length.</summary>
        private static int BASE_SLEEP = 250;

        /// <summary>
        /// Constructor for the SseWorker class.  The constructor passes the TaskArguments from the SSETask
        /// object.  In addition, the constructor sets up the AppDatabase object to listen for changes in 
        /// the SSE settings.  This allows the user to change these settings while the task is actively
        /// running.
        /// </summary>
        /// <param name="arguments"></param>
        internal SseWorker(TaskArguments arguments)
			: base (arguments)
        {
            // Kept so Dispose can unsubscribe from the same domain later.
            _arguments = arguments;

            // Initialize the header and data interval.  The settings are not allowed
            // to go to zero milliseconds.
            _headerInterval = 5 * 1000;
            // Defaults of 5000 ms stay in effect if reading settings fails before completing.
            _dataInterval = 5 * 1000;

            // If any subscription step throws, the base is disposed so the partly built worker
            // does not leak.
            bool createdSuccessfully = false;
            try
            {
                GetAppSettings();
                // After this, settings changes call NotifyAppSettingsChange on the settings
                // source's thread, which can run while the loop is reading the intervals.
                AppDatabase.SubscribeToAppSettingsChanges(this);
                ((Domain)arguments.GetDomain()).OnPortAssignmentChanged +=
                    new PortAssignmentChangedHandler(PortAssignmentChanged);
                _timeFormat = DateTimeUtils.GetGeneralFormatWithMsec();

                createdSuccessfully = true;
            }
            finally
            {
                if (!createdSuccessfully)
                    base.Dispose(true);
            }
        }
        /// <summary>
        /// Polls until interrupted: at each header interval, while connected, the SSE block's ports
        /// are read from the device (as a port's GetCurrentValue(Target) reads it), so its trigger
        /// and done flags and the SSE screens follow the device's test; it signals at each data
        /// interval.
        /// </summary>
        protected override unsafe bool DoWork(TaskArguments arguments)
        {
            int waited = 0, polled = 0;
            using (Jobs.ReadPortsTask ports = new Jobs.ReadPortsTask(arguments.GetDomain()))
            {
                for (int port = 1; port <= arguments.Block.InputCount; port++)
                    ports.AddPort(arguments.Block.BlockNumber, port, PortType.Input);
                for (int port = 1; port <= arguments.Block.OutputCount; port++)
                    ports.AddPort(arguments.Block.BlockNumber, port, PortType.Output);
                while (!InterruptionRequested)
                {
                    if (polled >= _headerInterval && arguments.GetDomain().Connection.ConnectionState == Communications.ConnectionState.Connected)
                    {
                        polled = 0;
                        ports.Initiate(true);
                    }
                    System.Threading.Thread.Sleep(BASE_SLEEP);
                    waited += BASE_SLEEP;
                    polled += BASE_SLEEP;
                    if (waited >= _dataInterval)
                    {
                        waited = 0;
                        UpdateProgress(false, false, null);
                    }
                }
            }
            return true;
        }

        #region IDisposable Members

        /// <summary>The standard Dispose method in IDisposable</summary>
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            if (disposing)
                // This is the call that comes from the SDM worker thread wanting to
                // clean up its object.  BTW, this particular thread does not reenter the
                // worker object, so thread synchronization isn't needed here.
                try
                {
                    // Unsubscribes on either dispose path, so both are written the same way.
                    AppDatabase.UnSubscribeToAppSettingsChanges(this);
                    if (_arguments != null)
                    {
                        ((Domain)_arguments.GetDomain()).OnPortAssignmentChanged -=
                new PortAssignmentChangedHandler(PortAssignmentChanged);
                        // Cleared so a second Dispose does not unsubscribe again or reach the
                        // domain.
                        _arguments = null;
                    }
                }
                finally
                {
                    base.Dispose(true);
                }
            else
                // This is the call to cleanup us vs the worker thread.
                try
                {
                    // Remove our settings notification.
                    AppDatabase.UnSubscribeToAppSettingsChanges(this);
                    if (_arguments != null)
                    {
                        ((Domain)_arguments.GetDomain()).OnPortAssignmentChanged -=
                new PortAssignmentChangedHandler(PortAssignmentChanged);
                        _arguments = null;
                    }
                }
                finally
                {
                    base.Dispose(false);
                }
        }

        #endregion

        #region IDatabaseObserver Members

        public virtual void NotifyAppSettingsChange()
        {
            GetAppSettings();
        }

        #endregion

        /// <summary>
        /// Method to get the application settings for SSE task.  Settings involve the interval for reading
        /// the header data and the interval for reading the SSE data from the relay.
        /// </summary>
        private void GetAppSettings()
        {
            int total;
            TimeSpan interval;

            // Read the interval value for the SSE Header Data.  If we cannot read it, set a default
            // of every 5 seconds.
            int defaultMs = 5000;
            // A missing or unparsable value is replaced by 5000 and written back, so the next read
            // parses.
            if (!Int32.TryParse(AppDatabase.ReadSettingShared(AppSettingsEnum.KEY_SSE_HEADERINTERVAL,
                defaultMs.ToString()), out total))
            {
                total = 5000;
                int defaultFiveSec = 5000;
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.KEY_SSE_HEADERINTERVAL, defaultFiveSec.ToString());
            }
            interval = TimeSpan.FromMilliseconds(total);
            // Passing through TimeSpan leaves whole millisecond values unchanged, e.g. 5000 stays
            // 5000; a zero or negative stored value is not rejected here.
            _headerInterval = Convert.ToInt32(interval.TotalMilliseconds);

            // Read the interval value for the SSE Data, if we cannot read it, set a default
            // of every 5 seconds.
            int defaultDataMs = 5000;
            // Same rule as the header interval: fall back to 5000 ms and persist it.
            if (!Int32.TryParse(AppDatabase.ReadSettingShared(AppSettingsEnum.KEY_SSE_DATAINTERVAL,
                defaultDataMs.ToString()), out total))
            {
                total = 5000;
                int defaultData = 5000;
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.KEY_SSE_DATAINTERVAL, defaultData.ToString());
            };

            interval = TimeSpan.FromMilliseconds(total);
            _dataInterval = Convert.ToInt32(interval.TotalMilliseconds);
        }
        /// <summary>
        /// Internal method that supports publishing the current progress information from the task thread to
        /// the UI thread.  The information is first passed to the AsyncManager which handles the cross thread
        /// procedure calls.
        /// </summary>
        /// <param name="allDataRetrieved"></param>
        /// <param name="dataRetrieved"></param>
        /// <param name="eventTime"></param>
        private unsafe void UpdateProgress(bool allDataRetrieved, bool dataRetrieved, CTimeMSec* eventTime)
        {
            // A new progress object per signal, so the UI thread never shares one with the next
            // iteration.
            TaskProgress progress =
                new TaskProgress(allDataRetrieved, dataRetrieved, eventTime);

            base.WorkerProgressSignal(progress);
        }

        /// <summary>
        /// Callback for PortAssignmentChanged event.  This refreshes SSE data when the SSE device port
        /// is changed.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portName"></param>
        private void PortAssignmentChanged(string blockName, string portName)
        {
            // Block names are compared case-insensitively in the invariant culture.
            if (String.Compare(blockName,
                _arguments.Block.BlockName, true, CultureInfo.InvariantCulture) == 0)
            {
                bool isTriggered = ((SseBlock)_arguments.Block).IsTriggered;

                // If we are NOT already in trigger mode and the SSETrigger is being assigned, refresh header
                // on the next task iteration.
                if (!_triggerState && isTriggered)
                {
                    ((SseBlock)_arguments.Block).RefreshPending = true;
                }
                _triggerState = isTriggered;
            }
        }
    }
}
