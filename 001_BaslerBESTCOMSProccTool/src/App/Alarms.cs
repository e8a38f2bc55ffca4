/*
 * Keeps the in-memory view of a device's alarms: a list that wraps the native alarm list held in
 * the domain's document, and an alarm log that grows as the background alarm task reports new
 * entries. The Alarms object creates the task in its constructor and subscribes
 * OnAlarmDataAvailable to it, so each batch the task delivers is appended to the same log that
 * DeviceLog returns. Both of those create that log lazily. AlarmList reads entries through the
 * native pointer and sets or clears alarms by building a native millisecond timestamp. It also
 * exposes the log's ring-buffer addresses from an AlarmControlBuffer. Dispose detaches the handler
 * before releasing the task, the log and the list.
 */
using System;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.DataLibrary.OrderedSet;
using System.Data.SqlClient;
using Basler.TracerX;
using Basler.BESTCOMSPro.ccTool.App.AlarmsTask;
using Basler.ConfigSettings;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// This class is the in-memory store for everything to do with Alarms. It performs
    /// a periodic read from the Device to keep the list up-to-date.
    /// </summary>
    public class Alarms : IDisposable
    {
        #region fields
        private const string ALARM_CTRL_TABLE = "ALARM_CTRL";

        private IDomain _domain;
        private AlarmList _alarmList;
        private AlarmList _loggedAlarmList;
        private AlarmsTask.Task _alarmTask;
        private static Logger log = Logger.GetLogger("ccTool.App.Alarms");
        /// <summary>
        /// Created lazily by whichever runs first, DeviceLog or OnAlarmDataAvailable. After that it
        /// is shared by both.
        /// </summary>
        private AlarmLog _log;
        private bool _hasAlarms;
        #endregion

        #region methods

        internal Alarms(IDomain domain)
        {
            _domain = domain;
            // The handler is attached here, so batches from the task reach _log even if DeviceLog
            // has never been read.
            _alarmTask = new AlarmsTask.Task(domain);
            _alarmTask.OnDataAvailable += OnAlarmDataAvailable;
        }

        /// <summary>The text shown for an alarm state.</summary>
        internal static string GetStatusDescription(AlarmState state)
        {
            // Three states get fixed text, and any other state is shown by its enum name.
            switch (state)
            {
                case AlarmState.NoAlarm: return "No Alarm";
                case AlarmState.AckCleared: return "Acknowledged, Cleared";
                case AlarmState.AckAlarm: return "Acknowledged, Alarm";
                default: return state.ToString();
            }
        }

        /// <summary>
        /// Releases the alarm task, the log and the alarm list.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                if (_alarmTask != null)
                {
                    // Unsubscribing first means the task's event no longer holds a delegate back
                    // to this object when the task is disposed.
                    _alarmTask.OnDataAvailable -= OnAlarmDataAvailable;
                    ((IDisposable)_alarmTask)?.Dispose();
                }
                ((IDisposable)_log)?.Dispose();
                ((IDisposable)_alarmList)?.Dispose();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        internal void SetAlarm(Int32 alarmID, Int32 bitNumber, DateTime time)
        {
            // Goes through List, so the native list wrapper is created if this is its first use.
            this.List.SetAlarm(alarmID, bitNumber, time);
        }

        internal void ClearAlarm(Int32 alarmID, Int32 bitNumber, DateTime time)
        {
            this.List.ClearAlarm(alarmID, bitNumber, time);
        }

        /// <summary>
        /// Request the Alarm Task to end.
        /// </summary>
        internal void HaltTasks()
        {
            // The field is copied once so the null check and EndTask act on the same reference.
            AlarmsTask.Task task = _alarmTask;
            if (task != null)
            {
                task.EndTask();
            }

        }
        #endregion
        #region properties

        /// <summary>
        /// The list of alarms currently defined in the Device
        /// </summary>
        public AlarmList List
        {
            get
            {
                // Built on first access from the alarm list pointer in the domain's document.
                // Later calls return the same wrapper, and it reads entries through the pointer at
                // call time rather than holding a snapshot.
                if (this._alarmList == null)
                {
                    unsafe
                    {
                        CAlarmList* alarmList =  _domain.GetDocument()->
                                                  alarmStorage.alarmList;
                        this._alarmList = new AlarmList(_domain, alarmList);
                    }
                }

                return this._alarmList;
            }
        }

        public AlarmLog DeviceLog
        {
            get
            {
                if (this._log == null)
                {
                    // Lazy creation shared with OnAlarmDataAvailable, so either path may be the
                    // one that creates the log.
                    this._log = new AlarmLog(this._domain);
                }

                return this._log;
            }
        }

        #endregion

        #region Internal Methods
        /// <summary>
        /// Find an alarm by the name of its source (measurand value, etc.)
        /// </summary>
        public Alarm GetAlarm(String alarmSourceName)
        {
            // Linear scan in list order using ordinal, case-sensitive string equality. The first
            // match wins, and null means no alarm has that source.
            foreach (Alarm alarm in this.List)
            {
                if (alarm.Source == alarmSourceName)
                {
                    return alarm;
                }
            }

            return null;
        }
        #endregion
        #region Event Handlers

        /// <summary>
        /// Callbacks to be invoked when log data becomes available from the 
        /// device. (There are new events to be displayed.)
        /// </summary>
        public void OnAlarmDataAvailable(object alarmData)
        {
            if (this._log == null)
            {
                this._log = new AlarmLog(this._domain);
            }
            // The cast expects the task to pass an AlarmLog, and any other object throws
            // InvalidCastException. Entries are appended to what the log already holds, so the log
            // keeps growing across batches.
            this._log.AddRange((AlarmLog)alarmData);

        }
        #endregion
        #region published methods


        [return: MarshalAs(UnmanagedType.U1)]
        public bool HasAlarms()
        {
            return this._hasAlarms;
        }

        public AlarmLog GetDeviceLogLive()
        {
            // Reads the device log afresh into a new object on each call. Unlike DeviceLog, it
            // neither uses nor updates _log.
            AlarmLog alarmLog = new AlarmLog(this._domain);

            alarmLog.ParseDeviceLog();
            return alarmLog;
        }
        #endregion
    }

    /// <summary>
    /// List of alarms currently defined in the device.
    /// </summary>
    //----------------------------------------------------------
    public class AlarmList : LegacyListWrapper<Alarm>
    {
        #region fields
        /// <summary>
        /// Native alarm list from the document. When it is null, MoreEntries returns false,
        /// GetEntry returns null, and SetAlarm or ClearAlarm do nothing.
        /// </summary>
        unsafe private CAlarmList* pInner;
        private AlarmControlBuffer _controlBuffer;

        #endregion
        #region constructors

        /// <summary>
        /// Constructor
        /// </summary>
        //----------------------------------------------------------
        unsafe internal AlarmList(
            IDomain domain,
            CAlarmList* alarms) : base(domain)
        {
            // If creating the control buffer throws, the finally releases the base before the
            // exception leaves the constructor, since the caller never receives an object to
            // dispose.
            pInner = alarms;
 
            bool fullyConstructed = false;
            try
            {
                _controlBuffer = new AlarmControlBuffer(domain);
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
        /// Releases the control buffer.
        /// </summary>
        //----------------------------------------------------------
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose(
            [MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    // The buffer is set to null after disposal so a second Dispose skips it.
                    // base.Dispose runs in the finally even if disposing the buffer throws.
                    if(_controlBuffer != null)
                    {
                        (_controlBuffer as IDisposable)?.Dispose();   
                        _controlBuffer = null;
                    }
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
        #region published methods

        internal unsafe void SetAlarm(Int32 alarmID, Int32 bitNumber, DateTime time)
        {
            if (this.pInner != null)
            {
                // A native timestamp is allocated and filled from the DateTime's parts. If filling
                // it throws, the finally frees the buffer; if allocation returned null, the native
                // call receives a null time.
                CTimeMSec* buffer = (CTimeMSec*)CHACK.@new((uint)sizeof(CTimeMSec));
                CTimeMSec* logTime;
                bool constructed = false;
                try
                {
                    if (buffer != null)
                    {
                        logTime = CHACK.ConstructTimeMSec(buffer, time.Year, time.Month,
                                            time.Day, time.Hour, time.Minute,
                                            time.Second, (uint)time.Millisecond);
                    }
                    else
                    {
                        logTime = null;
                    }
                    constructed = true;
                }
                finally
                {
                    if (!constructed)
                        CHACK.delete(buffer);
                }

                // On success the filled buffer is handed to the native list, and this method does
                // not free it.
                this.pInner->setAlarm(alarmID, bitNumber, logTime);
            }
        }

        internal unsafe void ClearAlarm(Int32 alarmID, Int32 bitNumber,
                                      DateTime time)
        {
            if (this.pInner != null)
            {

                CTimeMSec* buffer = (CTimeMSec*)CHACK.@new((uint)sizeof(CTimeMSec));
                CTimeMSec* logTime;
                bool constructed = false;
                try
                {
                    if (buffer != null)
                    {
                        logTime = CHACK.ConstructTimeMSec(buffer, time.Year, time.Month,
                                            time.Day, time.Hour, time.Minute,
                                            time.Second, (uint)time.Millisecond);
                    }
                    else
                    {
                        logTime = null;
                    }
                    constructed = true;
                }
                finally
                {
                    if (!constructed)
                        CHACK.delete(buffer);
                }

                // Same timestamp handling as SetAlarm, ending in the native clear call.
                this.pInner->clearAlarm(alarmID, bitNumber, logTime);
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        unsafe public override bool MoreEntries(int index)
        {
            if (this.pInner != null)
            {
                // Enumeration stops when the index reaches the native item count. For example,
                // with 3 items, indices 0 to 2 return true and 3 returns false.
                return index < this.pInner->items;
            }
            else
            {
                return false;
            }
        }

        //----------------------------------------------------------
        unsafe public override Alarm GetEntry(ref int index)
        {
            if (this.pInner != null)
            {
                // Each call wraps the native entry in a new Alarm object, so two reads of the same
                // index give different managed objects.
                CAlarm* cAlarm = this.pInner->getAlarmAt(index);
                if (cAlarm != null)
                {
                    return new Alarm(cAlarm, this.App);
                }
            }

            return null;
        }
        #endregion
        #region properties

        public int LogPointer
        {
            // These four properties read from the control buffer, so they throw
            // NullReferenceException once Dispose has cleared it.
            get { return _controlBuffer.BufferPointer; }
        }

        public int StartAddress
        {
            get { return _controlBuffer.BufferStart; }
        }

        public int EndAddress
        {
            get { return _controlBuffer.BufferEnd; }
        }

        public int EntrySize
        {
            get { return _controlBuffer.EntrySize; }
        }
        #endregion
    }
}
