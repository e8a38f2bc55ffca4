/*
 * Runs a background loop that periodically takes the alarm log entries collected by its owning
 * AlarmHistoryTask and saves them when history is enabled in the shared app settings. The loop
 * sleeps in 250 ms steps until the configured interval has passed. It keeps waiting while the
 * domain reports the alarms database is not ready, and saves once straight away the first time it
 * becomes ready. GetAppSettings reads the enable flag and the interval in minutes, and writes
 * corrected values back to the settings store.
 */
using System;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.TracerX;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Threading;
namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    partial class AlarmHistoryWorker : WorkerBase<AlarmHistoryTaskArguments, bool, bool>, IDatabaseObserver
    {
        // Constants
        private const int DBLOG_ACTIVE = 0;
        private const int DBLOG_SET = 1;
        private const int DBLOG_CLEARED = 2;
        /// <summary>
        /// Length of one wait step. The loop condition, and so any interruption, is checked between
        /// steps.
        /// </summary>
        private const int BASE_SLEEP = 250;

        // State
        private AlarmHistoryTaskArguments _arguments;
        private bool _enabled;
        private int _interval;
        private Logger log;


        #region IWorker implementation

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="arguments">Contains information needed by the worker to perform its
        /// function.</param>
        internal AlarmHistoryWorker(AlarmHistoryTaskArguments arguments)
            : base(arguments)
        {
            this._arguments = arguments;
            this._enabled = false;

            bool fullyConstructed = false;
            try
            {
               
                int iTime = 1;
                TimeSpan interval = TimeSpan.FromMinutes(iTime);
                // A one-minute default, which the GetAppSettings call below overwrites.
                this._interval = Convert.ToInt32(interval.TotalMilliseconds);
                GetAppSettings();
                log = Logger.GetLogger(this.GetType().Name);
                fullyConstructed = true;
            }
            finally
            {
                if (!fullyConstructed)
                {
                    base.Dispose(true);
                }
            }
        }

        /// <summary>
        /// Entry point for the worker thread, called by base. This is the main loop
        /// of the worker thread. Once every configured interval the collected alarm log
        /// entries are saved in the database.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        protected override bool DoWork(AlarmHistoryTaskArguments arguments)
        {
            this._arguments = arguments;
            
            int interval = _interval;
            int sleepTime = interval;
            // With the default of 5 minutes, 300000 / 250 gives 1200 sleeps, about 5 minutes
            // between saves.
            int numSleeps = Convert.ToInt32(Math.Ceiling((double)(interval / BASE_SLEEP)));
            int loopCount = 0; ;
            bool firstTime = true;

            /* Task Loop */
            if (!InterruptionRequested)
            {
                do
                {
                    if (loopCount < numSleeps)
                    {
                        loopCount++;
                        
                        interval = _interval;
                        // A changed interval takes effect during the current wait, because the
                        // sleep count is recomputed.
                        if (interval != sleepTime)
                        {
                            // Recalc number of sleeps.
                            numSleeps = Convert.ToInt32(Math.Ceiling((double)(interval / BASE_SLEEP)));
                            sleepTime = _interval;
                        }

                        // While the database is not ready the counter keeps being reset, so no
                        // save is attempted. The first time it is ready, the counter is pushed
                        // past numSleeps so the next pass saves at once instead of waiting a full
                        // interval.
                        if (!((Domain)arguments.Domain).AlarmsDbReady)
                        {
                            loopCount = 0;
                        }
                        else if (((Domain)arguments.Domain).AlarmsDbReady && firstTime)
                        {
                            log.Verbose("AlarmHistoryWorker::DoWork - AlarmsDbReady = True AND firstTime");
                            loopCount = numSleeps + 10;
                            firstTime = false;
                        }

                        Thread.Sleep(BASE_SLEEP);
                    }
                    else
                    {
                        if (_enabled)
                        {
                            this.log.Verbose("AlarmHistoryWorker::DoWork");
                            // Takes a copy of the pending entries and empties the task's buffer
                            // under its lock. The local log shadows the logger field, which is why
                            // the line above uses this.log. While history is disabled this call is
                            // skipped, so entries keep accumulating in the task.
                            var log = (AlarmLog)arguments.OwningTask.ReadAndClearLogs();
                            if (log != null)
                            {
                                if (log.HasData())
                                {
                                    Save(log);

                                }
                                // The copy is cleared after Save, or straight away when it holds
                                // no data.
                                log.Clear();
                            }
                        }
                        if (InterruptionRequested)
                            break;

                        arguments.OwningTask.WorkerIsSleeping = true;
                        loopCount = 0;
                        arguments.OwningTask.WorkerIsSleeping = false;
                    }
                } while (!InterruptionRequested);
            }
            
            return false;
        }

        /// <summary>
        /// Clean up when worker thread dies.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
   
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
                base.Dispose(false);
        }
        #endregion
        #region IDatabaseObserver Members

        public virtual void NotifyAppSettingsChange()
        {
            this.GetAppSettings();
        }

        #endregion

        private void GetAppSettings()
        {
            int iEnable;

            // Get the boolean for if the task should be enabled.
            string sEnable = AppDatabase.ReadSettingShared(AppSettingsEnum.AlarmsHistoryEnable, bool.FalseString);
            // The enable setting may be stored as an integer. Any nonzero number means enabled,
            // and the value is rewritten as "True" or "False". Otherwise the text is parsed as a
            // boolean, and Convert.ToBoolean throws FormatException for anything other than true
            // or false.
            if (int.TryParse(sEnable, out iEnable))
            {
                // The setting is stored as an integer. Store it as "True/False".
                this._enabled = Convert.ToBoolean(iEnable);
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.AlarmsHistoryEnable, this._enabled.ToString());
            }
            else
            {
                this._enabled = Convert.ToBoolean(sEnable);
            }

            // Get the new interval.
            if (!int.TryParse(AppDatabase.ReadSettingShared(AppSettingsEnum.AlarmsHistoryInterval, "5"), out iEnable))
            {
                // A non-integer interval is replaced by 5 and written back.
                iEnable = 5;
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.AlarmsHistoryInterval, iEnable.ToString());
            }

            TimeSpan interval = TimeSpan.FromMinutes(iEnable);
            // The interval is in minutes, so "5" becomes 300000 ms.
            this._interval = Convert.ToInt32(interval.TotalMilliseconds);
        }

    }
}
