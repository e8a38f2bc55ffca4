namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    /// <summary>
    /// Class to report progress of reading device alarms through the task.
    /// </summary>
    internal class TaskProgress
    {
        #region Public functions and properties
        /// <summary>
        /// The log is stored as object, but the AlarmLog getter casts it back and will throw for
        /// any other type.
        /// </summary>
        public TaskProgress(IDomain domain, object alarmLog)
        {
            _alarmLog = alarmLog;
            _domain = domain;
        }

        public TaskProgress()
        {
        }

        /// <summary>
        /// Property to retrieve a copy of the alarm log.
        /// </summary>
        public object AlarmLog
        {
            get
            {
                // The copy is made under a lock on this instance, so it does not overlap another
                // caller's copy.
                lock (this)
                {
                    return new AlarmLog(_domain, (AlarmLog) _alarmLog);
                }
            }
        }
        #endregion

        #region Private members
        private object _alarmLog;
        private IDomain _domain;
        #endregion
    }
}
