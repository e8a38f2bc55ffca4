using System;
using System.Globalization;
using System.Threading;

using Basler.TracerX;

using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.BESTCOMSPro.Utilities.Events;

using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.ccTool.Events;


namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// This class will update the Controller trip/block states while the unit is communicating with the controller.
    /// </summary>
    public class UploadControllerStateTask : BaseJob, IDatabaseObserver
    {
        #region Fields
        private static Logger log = Logger.GetLogger( "ccTool.UploadControllerStateTask" ); 
        private IDomain _domain;
        private DateTimeOffset _lastCommFailureTime;
        private AsyncManager<string, Boolean> _manager;
        private JobState _oldState;
        private Boolean _appSettingsChanged;
        private CultureInfo _currentCulture;
        private CultureInfo _currentUICulture;

        private const Int32 DEFAULT_UPDATE_INTERVAL = 5000;
        #endregion

        #region Constructors
        internal UploadControllerStateTask ( IDomain domain )
        {
            _domain = domain;
            Boolean bObjectInitialized = false;

            try
            {
                // Initializes the job settings.
                GetAppSettings();

            	// Subscribe to the AppDatabase for any general App Settings changes.
                AppDatabase.SubscribeToAppSettingsChanges( this );

                // We could allow this instantiation to be disabled from the app settings.
                if ( Enabled )
                    State = JobState.Running;

                // The manager is created after the state may already be Running, so a failure here
                // still goes through the finally block and disposes the base job.
                _manager = new AsyncManager<string, Boolean>(String.Format( "{0}::{1}", "UploadControllerStateTask", JobID ), new AsyncProcessAlarmTask (_domain));
                _manager.WorkerDone += WorkerComplete;

                // Captures the constructing thread's cultures so WorkerComplete can put them back
                // on whichever thread raises the completion event.
                _currentCulture = Thread.CurrentThread.CurrentCulture;
                _currentUICulture = Thread.CurrentThread.CurrentUICulture;
                
                bObjectInitialized = true;
            }
            finally
            {
                // If an exception occurred during this constructor, clean up the object.
                if (!bObjectInitialized)
                    base.Dispose(true);
            }
        }
        #endregion


        /// <summary>
        /// This event will notify anyone that there is new alarm information.
        /// </summary>
        public event NewAlarmsHandler OnNewAlarms;


        /// <summary>
        /// Stops the task from operating.
        /// </summary>
        internal void StopAlarmsTask ()
        {
            // Halt only sets the state to Stopping; a worker already in progress is killed
            // separately below.
            Halt();

            if( _manager.IsWorkerBusy )
            {
                try
                {
                    // Failures while killing the worker are logged and swallowed so stopping the
                    // task never throws.
                    _manager.KillWorker();
                }
                catch( Exception ex )
                {
                    Utils.AddExceptionToEventsLog(ex, true);
                }
            }
        }


        /// <summary>
        /// Starts the job to run..
        /// </summary>
        public override void Run ()
        {
            RunJob(false);
        }


        /// <summary>
        /// Stops/Halts the job from running.
        /// </summary>
        public override void Halt ()
        {
            State = JobState.Stopping;
        }


        /// <summary>
        /// Tells the job to run once and to not continue running.
        /// </summary>
        public override void RunOnce ()
        {
            RunJob(true);
        }


        /// <summary>
        /// The properties have changed so update the items accordingly.
        /// </summary>
        public virtual void NotifyAppSettingsChange ()
        {
            // Denote that something has changed so it won't update when it is doing something.
            if (State == JobState.Executing)
            {
                // Denote that something has changed so it won't update when
                // it is doing something.
                _appSettingsChanged = true;
            }
            else
            {
                // Get the current state and then stop the job.
                _oldState = State;
                // While the state is Modified the job should not run a refresh with half-read
                // settings; the previous state is restored afterwards.
                State = JobState.Modified;

                // Get the new settings and refresh the task.
                GetAppSettings();

                // Restore the state back
                State = _oldState;
            }
        }
        #region EventHandlers

        //-------------------------------------
        // This method raises the event which notifies the handler method to update the screen.
        //-------------------------------------
        protected void raise_OnNewAlarms()
        {
            // Copies the delegate first so a listener unsubscribing between the null check and the
            // call cannot cause a null reference.
            NewAlarmsHandler handler = OnNewAlarms;

            // Fire the event if anybody is subscribed
            if (handler != null)
            {
                // This will notify anyone that there is new alarm information.
                handler();
            }
        }
        #endregion


        #region Helpers
        /// <summary>
        /// Gets the settings for this job.
        /// </summary>
        private void GetAppSettings ()
        {
            Int32 intValue;
            Int32 updateInterval;
            TimeSpan ts;
            Boolean blnEnabled;

            // When getting the time to refresh the list, we will first attempt to get the shared setting.  If
            // it is not available, we will use the default.
            if (!Int32.TryParse( AppDatabase.ReadSettingShared( AppSettingsEnum.UploadControllerStateTaskUpdateInterval, DEFAULT_UPDATE_INTERVAL.ToString() ), out intValue ))
            {
                // A missing or non-numeric interval falls back to 5000 ms and the default is
                // written back, so the stored setting is repaired for next time.
                intValue = DEFAULT_UPDATE_INTERVAL;

                // Repair/save the value which was corrupt and then reset it.
                Int32 defaultValue = DEFAULT_UPDATE_INTERVAL;

                AppDatabase.UpdateOrInsertAppSettingShared( AppSettingsEnum.UploadControllerStateTaskUpdateInterval, defaultValue.ToString() );
            }
            updateInterval = intValue;
            ts = TimeSpan.FromMilliseconds( updateInterval );
            Interval = ts;

            string isEnabled = AppDatabase.ReadSettingShared( AppSettingsEnum.UploadControllerStateTaskEnabled, "True" );
            // Older stored values may be numeric; any non-zero number means enabled, and the value
            // is rewritten as "True" or "False".
            if( int.TryParse( isEnabled, out intValue ) )
            {
                // Now, we need to fix the database values.
                blnEnabled = Convert.ToBoolean( intValue );
                Enabled = blnEnabled;
                AppDatabase.UpdateOrInsertAppSettingShared( AppSettingsEnum.UploadControllerStateTaskEnabled, blnEnabled.ToString() );
            }
            else
            {
                // Convert.ToBoolean throws a FormatException on text that is neither "True" nor
                // "False" (case-insensitive).
                Enabled = Convert.ToBoolean( isEnabled );
            }

            // If the interval is set to immediate, then set the job to not be running.
            ts = Interval;
            // An interval of zero or less disables the job, so a zero setting never results in a
            // continuous loop.
            Enabled = Enabled && ts.Ticks > 0;
        }
        #endregion


        #region EventHandlers
        /// <summary>
        /// Starts a read of the controller state when the job is to run, or always when forced,
        /// unless a read is still under way.
        /// </summary>
        private void RunJob (bool force)
        {
            if ((State == JobState.Run || force) && !_manager.IsWorkerBusy)
            {
                _oldState = State;
                _manager.StartWorker(true);
                UpdateExecutionTime();
            }
        }

        void WorkerComplete (Object sender, WorkerDoneEventArgs<Boolean> e)
        {
            // Restores the captured cultures before notifying listeners so number and text
            // formatting in handlers matches the UI thread.
            Thread.CurrentThread.CurrentCulture = _currentCulture;
            Thread.CurrentThread.CurrentUICulture = _currentUICulture;
            raise_OnNewAlarms();
        }
        #endregion


        protected override void Dispose (Boolean disposing)
        {
            if (disposing)
            {
                try
                {
                    // Get rid of managed resources.

                    // Stop the job.
                    State = JobState.Stopping;

                    // Remove the app setting change subscription.
                    AppDatabase.UnSubscribeToAppSettingsChanges (this);

                    if (_manager != null)
                    {
                        // Unhooks the completion handler before killing the worker so a late
                        // completion cannot raise OnNewAlarms on a disposed job.
                        _manager.WorkerDone -= WorkerComplete;

                        if (_manager.IsWorkerBusy)
                            _manager.KillWorker();

                        _manager.Dispose();
                    }
                }
                finally
                {
                    // Dispose of the base class
                    base.Dispose (true);

                    // Get rid of unmanaged resources.
                }
            }
            else
                base.Dispose (false);
        }
    }

    internal class AsyncProcessAlarmTask : WorkerBase<IDomain, string, bool>
    {
        IDomain _domain;
        internal AsyncProcessAlarmTask (IDomain domain)
            : base (domain)
        {
            _domain = domain;   
        }
        
        /// <summary>
        /// Always returns true; when the domain has no document nothing is processed.
        /// </summary>
        protected override unsafe Boolean DoWork (IDomain domain)
        {
            var doc = domain.GetDocument ();
            if (doc != null)
            {
                Module1.AdminDocPollStateAndAttentions (doc);
            }
               
            return true;
        }
        protected override void Dispose (Boolean disposing)
        {
            if (disposing)
            {
                try
                {
                    // Get rid of managed resources.
                    
                }
                finally
                {
                    // Dispose of the base class
                    base.Dispose (true);

                    // Get rid of unmanaged resources.
                }
            }
            else
                base.Dispose (false);
        }
    }
    
}
