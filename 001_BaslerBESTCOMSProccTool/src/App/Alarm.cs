using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using System.Threading;

using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The managed version of CAlarm
    /// </summary>
    public partial class Alarm : IDisposable
    {
        private unsafe CAlarm* pInner;
        private IDomain _domain;
        private List<AlarmEntry> _alarmEntryList;

        internal unsafe Alarm(CAlarm* ptr, IDomain domain)
        {
            // Initialize managed (private) variables
            pInner = ptr;
            _domain = domain;
            _alarmEntryList = null;

            // Will initialize the alarm conditions for this alarm instance
            Initialize();
        }

        /// <summary>
        /// Has the alarm entries clearing all recent alarm status entries
        /// </summary>
        internal unsafe void ClearAlarmStatusHistory()
        {
            Basler.BESTCOMSPro.ccTool.App.Module1.AlarmClearHistory(this.pInner);
        }
        /// <summary>
        /// The number of Bit entries in the alarm
        /// </summary>
        public unsafe int Count
        {
            // FnumBits also sizes the entry list built in Initialize, so Count matches
            // AlarmEntryList.Count as long as the native value does not change after construction.
            get { return this.pInner->FnumBits; }
        }
        /// <summary>
        /// The security level of the alarm
        /// </summary>
        public unsafe int SecurityLevel
        {
            get { return this.pInner->FSecurityLevel; }
        }
        /// <summary>
        /// The length of the description field
        /// </summary>
        public unsafe int DescriptionSize
        {
            get
            {
                return Module1.AlarmDescriptionSize(this.pInner);
            }
        }
        /// <summary>
        /// Gets the Description Start Address.
        /// </summary>
        public unsafe int DescriptionStartAddress
        {
            get
            {
                return (int)Module1.AlarmDescriptionStart(this.pInner);
            }
        }
        /// <summary>
        /// A list of all the alarm entires for this alarm
        /// </summary>
        public List<AlarmEntry> AlarmEntryList
        {
            get { return this._alarmEntryList; }
        }
        /// <summary>
        /// The number of entries that are currently active
        /// </summary>
        public int ActiveAlarmsCount
        {
            get
            {
                // This throws a NullReferenceException if the entry list is null, but Initialize
                // always assigns one during construction, even when there are no bits.
                int count = 0;
                List<AlarmEntry>.Enumerator enumerator = this._alarmEntryList.GetEnumerator();
                if (enumerator.MoveNext())
                {
                    do
                    {
                        if (enumerator.Current.Status == AlarmState.Alarm)
                        {
                            count++;
                        }
                    }
                    while (enumerator.MoveNext());
                }
                return count;
            }
        }
        /// <summary>
        /// The start address of the alarm
        /// </summary>
        public unsafe int StartAddress
        {
            // The start address is read as a 32-bit int at byte offset 80 of the native CAlarm
            // structure. This offset must track the native layout.
            get { return *(int*)((byte*)this.pInner + 80); }
        }
        /// <summary>
        /// The previous start address of the alarm
        /// </summary>
        public unsafe int OldStartAddress
        {
            // The old start address is the int that directly follows StartAddress, at byte offset
            // 84.
            get { return *(int*)((byte*)this.pInner + 84); }
        }
        /// <summary>
        /// Returns the alarm entry for the given bit number
        /// </summary>
        /// <param name="alarmBitNumber"></param>
        /// <returns></returns>
        public AlarmEntry GetAlarmEntry(int alarmBitNumber)
        {
            if (this._alarmEntryList != null)
            {
                // There is no range check here, so a bit number outside 0..Count-1 throws
                // ArgumentOutOfRangeException from the list indexer.
                return this._alarmEntryList[alarmBitNumber];
            }
            return null;
        }

        /// <summary>
        /// Populates the list with all the AlarmEntry's for this alarm
        /// </summary>
        private unsafe void Initialize()
        {
            this._alarmEntryList = new List<AlarmEntry>();
            int item = 0;
            // The do/while loop needs this guard so that an alarm with zero or negative FnumBits
            // gets an empty list instead of one bogus entry.
            if (0 < this.pInner->FnumBits)
            {
                do
                {
                    // Each entry keeps the same native CAlarm pointer, so an entry is only usable
                    // while that native object is alive.
                    this._alarmEntryList.Add(new AlarmEntry(this.pInner, item));
                    item++;
                }
                while (item < this.pInner->FnumBits);
            }
        }

        #region IDisposable Members

        /// <summary>
        /// Release unmanaged resources
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

    }

    /// <summary>
    /// Managed version of CAlarmEntry
    /// </summary>
    public partial class AlarmEntry
    {
        private unsafe CAlarm* pAlarm;
        private int _bitNumber;

        internal unsafe AlarmEntry(CAlarm* alarm, int bitNumber)
        {
            this.pAlarm = alarm;
            this._bitNumber = bitNumber;
        }

        /// <summary>
        /// Returns the description for the current locale.
        /// </summary>
        public string Description
        {
            // The lookup is keyed by the two-letter UI language code, such as "en" or "de", so the
            // text follows the calling thread's culture.
            get { return this[System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName]; }
        }
        /// <summary>
        /// The time that this alarm event was set
        /// </summary>
        public unsafe DateTime SetTime
        {
            get
            {
                // A null time pointer makes GetTime return DateTime.MinValue instead of throwing.
                return this.GetTime((CTimeMSec*)Module1.AlarmGetSetTime(this.pAlarm, this._bitNumber));
            }
        }
        /// <summary>
        /// The time that this alarm event was cleared.
        /// </summary>
        public unsafe DateTime ClearTime
        {
            get { return this.GetTime((CTimeMSec*)Module1.AlarmGetClearTime(this.pAlarm, this._bitNumber)); }
        }
        /// <summary>
        /// The index of this alarm entry in the group of alarm entries.  BitNumber indexes
        /// are from 0
        /// </summary>
        public int BitNumber
        {
            get
            {
                return this._bitNumber;
            }
        }

        /// <summary>
        /// Overrides Object.ToString().  Returns an empty string.
        /// </summary>
        public override string ToString()
        {
            return String.Empty;
        }

        /// <summary>
        /// Gets a localized string that represents the AlarmState passed in.
        /// </summary>
        /// <param name="state"></param>
        /// <returns></returns>
        public string GetStatusDescription(AlarmState state)
        {
            return Alarms.GetStatusDescription(state);
        }

        /// <summary>
        /// This converts a native millisecond timestamp into a local DateTime. Out-of-range fields
        /// are clamped to defaults so that a wiped EEPROM cannot make the DateTime constructor
        /// throw. If construction still fails, for example 31 February, the exception is logged and
        /// DateTime.MinValue is returned.
        /// </summary>
        private unsafe DateTime GetTime(CTimeMSec* time)
        {
            int year = 0;
            int month = 0;
            int day = 0;
            int hour = 0;
            int minute = 0;
            int second = 0;
            int millisecond = 0;
            DateTime result;
            Exception e = null;

            result = DateTime.MinValue;

            try
            {
                if (time != null)
                {
                    year = 0;
                    month = 0;
                    day = 0;
                    hour = 0;
                    minute = 0;
                    second = 0;
                    millisecond = 0;

                    year = Module1.OleDateTimeGetYear((ATL.COleDateTime*)time);
                    month = Module1.OleDateTimeGetMonth((ATL.COleDateTime*)time);
                    day = Module1.OleDateTimeGetDay((ATL.COleDateTime*)time);
                    hour = Module1.OleDateTimeGetHour((ATL.COleDateTime*)time);
                    minute = Module1.OleDateTimeGetMinute((ATL.COleDateTime*)time);
                    second = Module1.OleDateTimeGetSecond((ATL.COleDateTime*)time);
                    var milliseconds = (uint)time->FmsecFrac;
                    millisecond = (int)milliseconds;

                    // Compensate for bad user input in case of eeprom wipe.

                    if (year <= 0)
                    {
                        // Year 2000 is the default for a blank or negative year.
                        year = 2000;
                    }

                    if (month <= 0 || month > 12)
                    {
                        month = 1;
                    }

                    if (day <= 0 || day > 31)
                    {
                        // Days only go up to 31, so an invalid date such as 30 February still
                        // reaches the constructor, which throws, and the catch block handles it.
                        day = 1;
                    }

                    if (hour < 0 || hour > 23)
                    {
                        hour = 0;
                    }

                    if (minute < 0 || minute > 59)
                    {
                        minute = 0;
                    }

                    if (second < 0 || second > 59)
                    {
                        second = 0;
                    }

                    //There are 999 milliseconds, this is verified through testing if greater value than 999 will result in a conversion exception. 
                    if (millisecond < 0 || millisecond > 999)
                    {
                        millisecond = 0;
                    }

                    // The value is marked as local time. The clamps above guarantee every field is
                    // in range except the day-of-month versus month combination.
                    result = new DateTime(year, month, day, hour, minute, second, millisecond, DateTimeKind.Local);
                }
            }
            catch (Exception exc)
            {
                e = exc;
                // The exception is logged, not rethrown, so callers see DateTime.MinValue as the
                // failure value.
                Utils.AddExceptionToEventsLog(e, true);
            }

            return result;
        }
        private static Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("ccTool.App.AlarmEntry");
    }
}
