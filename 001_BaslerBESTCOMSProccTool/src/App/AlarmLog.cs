using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Threading;

using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Communications;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Manged interface to alarm log functionality
    /// </summary>
    public class AlarmLog : IDisposable
    {
        /// <summary>
        /// Max number of entries in the SER
        /// </summary>
        private static int MAX_SIZE = 20000;
        /// <summary>
        /// Size of the SER when it will remove entires since it is no longer stored in the device
        /// </summary>
        private static int CHECK_SIZE = MAX_SIZE + 5000;

        /// <summary>
        /// The device context is used for memory reads, product info and the alarm collection.
        /// </summary>
        private IDomain _domain;
        private AlarmControlBuffer _controlBuffer;
        /// <summary>
        /// All reads and writes of this list happen inside Monitor on this instance. Readers get
        /// copies through Log.
        /// </summary>
        private List<LogEntry> _alarmLog;
        private string _timeFormat;

        /// <summary>
        /// Main constructor
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="alarmData"></param>
        internal AlarmLog(IDomain domain, DeviceReadData alarmData)
        {
            this._domain = domain;
            this._controlBuffer = null;
            this._alarmLog = null;

            // Create the list to store and parse the logs
            this._alarmLog = new List<LogEntry>();

            // Create a time format used when parsing the device logs
            this._timeFormat = DateTimeUtils.GetGeneralFormatWithMsec();

            // Create the control buffer from the device.
            this._controlBuffer = new AlarmControlBuffer(domain);

            // Parse the provided memory buffer into the list
            ParseBuffer(alarmData, false);
        }

        /// <summary>
        /// Copy constructor
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="copy"></param>
        internal AlarmLog(IDomain domain, AlarmLog copy)
        {
            this._domain = domain;
            this._controlBuffer = null;
            this._alarmLog = null;

            // Create the list to store and parse the logs
            this._alarmLog = new List<LogEntry>(copy.Log);

            // Create a time format used when parsing the device logs
            this._timeFormat = DateTimeUtils.GetGeneralFormatWithMsec();
        }
        /// <summary>
        /// Constructor when only the control buffer needed
        /// </summary>
        /// <param name="domain"></param>
        internal AlarmLog(IDomain domain)
        {
            this._domain = domain;
            this._controlBuffer = null;
            this._alarmLog = null;

            // Create a list to store and parse the logs
            this._alarmLog = new List<LogEntry>();

            // Create a time format used when parsing the device logs
            this._timeFormat = DateTimeUtils.GetGeneralFormatWithMsec();

            // Create the control buffer from the device.
            this._controlBuffer = new AlarmControlBuffer(domain);
        }

        /// <summary>
        /// Cleans up resources when dispose called
        /// </summary>
        private void Cleanup(bool disposing)
        {
            if (this._alarmLog != null)
            {
                this._alarmLog.Clear();
                var disposable = this._alarmLog as IDisposable;
                if (disposable != null)
                {
                    disposable.Dispose();
                }
            }

            if (this._controlBuffer != null)
            {
                // The control buffer is released only if it implements IDisposable. Otherwise the
                // reference is simply left in place.
                var disposableBuffer = this._controlBuffer as IDisposable;
                if (disposableBuffer != null)
                {
                    disposableBuffer.Dispose();
                }
            }
        }

        /// <summary>
        /// Marks all the Alarm status of the entries in EcAlarms
        /// </summary>
        internal void InitializeAlarmTimes()
        {
            // This replays every alarm entry in log order, so for a given alarm and bit the last
            // entry decides whether it ends up set or cleared.
            System.Threading.Monitor.Enter(this);

            try
            {
                foreach (var entry in this._alarmLog)
                {
                    if (entry.EntryType == AlarmLogEntryType.AlarmEntry)
                    {
                        // Both Alarm and AckAlarm count as set. Every other state on an alarm
                        // entry clears the bit, using the entry's time.
                        if (entry.State == AlarmState.Alarm || entry.State == AlarmState.AckAlarm)
                        {
                            DateTime alarmDT = entry.EntryTime;
                            ((Domain)_domain).Alarms.SetAlarm(((AlarmLogEntry)entry).AlarmID, ((AlarmLogEntry)entry).BitNumber, alarmDT);
                        }
                        else
                        {
                            DateTime clearedDT = entry.EntryTime;
                            ((Domain)_domain).Alarms.ClearAlarm(((AlarmLogEntry)entry).AlarmID, ((AlarmLogEntry)entry).BitNumber, clearedDT);
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Parses the device memory buffer into the Alarm Log buffer.  Verifies the
        /// the memory buffer's length is a multiple of the entry size.  Also updates
        /// the "entry pointer" to the end of the buffer.
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="parseDeviceLog">If false, the PLC state is used to determine the alarm state.
        /// IF true, the device is queried for alarm states.</param>
        [return: MarshalAs(UnmanagedType.U1)]
        internal bool ParseBuffer(DeviceReadData buffer, [MarshalAs(UnmanagedType.U1)] bool parseDeviceLog)
        {
            log.Verbose("Enter ParseBuffer");
            System.Threading.Monitor.Enter(this);

            try
            {
                // Only whole multiples of EntrySize are parsed. For example, with a 24-byte entry
                // size, 240 bytes give 10 entries and 250 bytes are rejected entirely.
                if (buffer.Count % this._controlBuffer.EntrySize == 0)
                {
                    var offset = 0;

                    while (offset < buffer.Count)
                    {
                        //Build an AlarmLogEntry and add it to the LogEntry List
                        var entries = LogEntry.ParseEntry(this._domain, buffer.Subset(offset, this._controlBuffer.EntrySize), parseDeviceLog);
                        // ParseEntry never returns null as written, but it can return an empty
                        // list, which AddRange ignores.
                        if (entries != null)
                        {
                            AddRange(entries);
                        }
                        offset = this._controlBuffer.EntrySize + offset;
                    }
                }
                else
                {
                    // Can't log... byte count is not what it is supposed to be
                    log.ErrorFormat("AlarmLog::ParseBuffer - byteCount is not a multiple of entry size {0}", this._controlBuffer.EntrySize);
                }
            }
            finally
            {
                // The lock is released before InitializeAlarmTimes is called. That method takes
                // the lock again itself, and Monitor is re-entrant anyway.
                System.Threading.Monitor.Exit(this);
            }

            InitializeAlarmTimes();

            log.Verbose("Exit ParseBuffer");
            // This always returns true, even when the size check fails and nothing is parsed.
            return true;
        }

        /// <summary>
        /// Thread-safe way to append an AlarmLog to another.
        /// </summary>
        /// <param name="alarmEntries"></param>
        private void AddRange(List<LogEntry> alarmEntries)
        {
            // Null or empty input returns without taking the lock.
            if (alarmEntries != null && alarmEntries.Count > 0)
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    _alarmLog.AddRange(alarmEntries);

                    try
                    {
                        //The 20000 set in MAX_SIZE is great to prevent the SER from Package.Write(). Upon the Quick Setup Finish Step the SER is logged and written to the archived. 
                        //The Sequential Event Recorder is downloaded, libparsebuffer with 25000 entries will be called, exception would occur. 
                        //MAX_SIZE keeps SER to a safe bounds

                        if (_alarmLog.Count > CHECK_SIZE)
                        {
                            // This removes a fixed 5000 oldest entries. If a single append pushed
                            // the count far past 25000, more than MAX_SIZE entries can remain.
                            _alarmLog.RemoveRange(0, CHECK_SIZE - MAX_SIZE);
                        }
                    }
                    catch (Exception e)
                    {
                        EventUtils.AddExceptionToEventLog(e, true);
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Thread-safe way to append an AlarmLog to another.
        /// </summary>
        /// <param name="log"></param>
        internal void AddRange(AlarmLog log)
        {
            // HasData takes the other log's lock, and the Log property copies the other log under
            // that lock, so the lock on this instance is never held together with the other log's
            // lock here.
            if (log != null && log.HasData())
            {
                System.Threading.Monitor.Enter(this);
                try
                {
                    _alarmLog.AddRange(log.Log);

                    try
                    {
                        //The 20000 set in MAX_SIZE is great to prevent the SER from Package.Write(). Upon the Quick Setup Finish Step the SER is logged and written to the archived. 
                        //The Sequential Event Recorder is downloaded, libparsebuffer with 25000 entries will be called, exception would occur. 
                        //MAX_SIZE keeps SER to a safe bounds

                        if (_alarmLog.Count > CHECK_SIZE)
                        {
                            // This trims back to exactly MAX_SIZE (20000) by dropping the oldest
                            // entries. For example, a count of 26000 removes 6000.
                            _alarmLog.RemoveRange(0, _alarmLog.Count - MAX_SIZE);
                        }
                    }
                    catch (Exception e)
                    {
                        EventUtils.AddExceptionToEventLog(e, true);
                    }
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Thread-safe way to check if there is any data.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        internal bool HasData()
        {
            var retVal = false;
            System.Threading.Monitor.Enter(this);
            try
            {
                if (_alarmLog.Count > 0)
                {
                    retVal = true;
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }

            return retVal;
        }

        /// <summary>
        /// Thread-safe way to clear the log.
        /// </summary>
        internal void Clear()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                _alarmLog.Clear();
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        internal int Count
        {
            get
            {
                int count;
                System.Threading.Monitor.Enter(this);
                try
                {
                    count = _alarmLog.Count;
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }
                return count;
            }
        }

        /// <summary>
        /// Reads the control buffer from the device and if it is valid,
        /// starts the process to re-parse the log.
        /// </summary>
        internal unsafe void ParseDeviceLog()
        {
            // The int at byte offset 732 of the document is passed to the native call. This offset
            // must track the native document layout.
            Module1.AlarmListResetLogStatus(*(int*)((byte*)this._domain.GetDocument() + 732));
            AlarmControlBuffer controlBuffer;
            // The device writes entries in a ring. After a wrap, the oldest data runs from
            // BufferPointer to BufferEnd and the newer data from BufferStart to BufferPointer.
            if (this.DidBufferWrap())
            {
                controlBuffer = this._controlBuffer;
                var olderLength = controlBuffer.BufferEnd - controlBuffer.BufferPointer;
                var bufferPointerAddress = controlBuffer.BufferPointer;

                // The oldest segment is read first so that after Append the combined buffer is in
                // chronological order.
                var deviceReadData = this._domain.ReadMemory(bufferPointerAddress, olderLength);
                if (deviceReadData.Status == ConnectStatus.Success)
                {
                    controlBuffer = this._controlBuffer;
                    var newerLength = controlBuffer.BufferPointer - controlBuffer.BufferStart;
                    var instanceAddress = controlBuffer.BufferStart;
                    var newerReadData = this._domain.ReadMemory(instanceAddress, newerLength);
                    if (newerReadData.Status == ConnectStatus.Success)
                    {
                        deviceReadData.Append(newerReadData);
                        // The wrapped data is parsed only when both reads succeed. A partial read
                        // is dropped and only a warning is logged.
                        ParseBuffer(deviceReadData, true);
                    }
                    else
                    {
                        log.Warn("AlarmLog::ParseDeviceLog - Unable to read Alarm Log.");
                    }

                }
                else
                {
                    log.Warn("AlarmLog::ParseDeviceLog - Unable to read Alarm Log.");
                }
            }
            else
            {
                controlBuffer = this._controlBuffer;
                // Without a wrap, valid data spans BufferStart up to BufferPointer. If the pointer
                // equals the start, a zero-length read is requested.
                var length = controlBuffer.BufferPointer - controlBuffer.BufferStart;
                var bufferStart = controlBuffer.BufferStart;
                var deviceReadData = this._domain.ReadMemory(bufferStart, length);
                if (deviceReadData.Status == ConnectStatus.Success)
                {
                    ParseBuffer(deviceReadData, true);
                }
            }
        }

        /// <summary>
        /// Returns a converted List of ListItems containing the latest
        /// log entries.
        /// </summary>
        public List<LogEntry> Log
        {
            get
            {
                // A snapshot copy is returned, so callers can enumerate it without holding the
                // lock, but the entries themselves are shared.
                List<LogEntry> log = new List<LogEntry>();
                System.Threading.Monitor.Enter(this);
                try
                {
                    log.AddRange(_alarmLog);
                }
                finally
                {
                    System.Threading.Monitor.Exit(this);
                }

                return log;
            }
        }

        /// <summary>
        /// Checks for whether the buffer has wrapped.
        /// </summary>
        /// <returns>True if the buffer has wrapped, false otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool DidBufferWrap()
        {
            var item = this._controlBuffer;
            // The wrap check looks at the last five entry slots at the end of the ring. For
            // example, with a 24-byte entry size it reads 120 bytes.
            int tailLength = item.EntrySize * 5;
            // Get the last entries in the buffer
            int buffEnd = item.BufferEnd - tailLength;
            // Read the last entries in the buffer, if you don't get
            // back zeros, it is wrapped.
            var deviceReadData = _domain.ReadMemory(buffEnd, tailLength);
            if (deviceReadData.Status == ConnectStatus.Success)
            {
                foreach (var tailByte in deviceReadData.Buffer)
                {
                    // Any non-zero byte means the tail was written at some point. A failed read is
                    // treated as not wrapped.
                    if (tailByte != 0)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        #region IDisposable Members
        /// <summary>
        /// Dispose to free any unmanaged resources
        /// </summary>
        /// <param name="disposing">If false, nothing is released.</param>

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                Cleanup(disposing);
            }
        }

        /// <summary>
        /// Public Dispose interface
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        private static Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("ccTool.App.AlarmLog");
    }

    /// <summary>
    /// Base Alarm Log entry
    /// </summary>
    public class LogEntry
    {
        protected IDomain _domain;
        protected DateTime _entryTime;
        protected AlarmLogEntryType _entryType;
        protected AlarmState _entryState;
        protected string _description;

        /// <summary>
        /// These are byte offsets within a single device log entry. Bytes 12 and up hold the alarm
        /// bits or SOE data.
        /// </summary>
        protected static int ALARM_STRUCTURE_OFFSET = 0;
        protected static int ENTRY_TYPE = 2;
        protected static int MONTH_OFFSET = 4;
        protected static int DAY_OFFSET = 5;
        protected static int YEAR_OFFSET = 6;
        protected static int HOUR_OFFSET = 7;
        protected static int MINUTES_OFFSET = 8;
        protected static int SECONDS_OFFSET = 9;
        protected static int MSEC_OFFSET = 10;
        protected static int PAYLOAD_OFFSET = 12;

        /// <summary>
        /// Base version of LogEntry
        /// </summary>
        /// <param name="type">The entry type</param>
        /// <param name="description">A description of the entry if available</param>
        /// <param name="state">The entry state</param>
        /// <param name="entryTime">The time this entry entered the log</param>
        internal LogEntry(AlarmLogEntryType type, string description, AlarmState state, DateTime entryTime)
        {
            this._entryTime = entryTime;
            this._entryType = type;
            this._entryState = state;
            this._description = description;
        }

        /// <summary>
        /// Required Default Constructor
        /// </summary>
        internal LogEntry()
        { }

        /// <summary>
        /// Main constructor for LogEntry.
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="buffer"></param>
        internal LogEntry(IDomain domain, DeviceReadData buffer)
        {
            _domain = domain;
            this.ParseEntryTime(buffer);
        }

        /// <summary>
        /// Method that will create the appropriate derived LogEntry.
        /// </summary>
        /// <param name="buffer"></param>
        /// <remarks>
        /// This method can return an empty list or up to n entries for the provided buffer.
        /// </remarks>
        internal static List<LogEntry> ParseEntry(IDomain domain, DeviceReadData buffer, [MarshalAs(UnmanagedType.U1)] bool parseDeviceLog)
        {
            LogEntry entry;
            var alarms = new List<LogEntry>();
            // The 16-bit value at offset 2, the ENTRY_TYPE position, selects the kind: 0 means an
            // alarm bitmap entry, and any other value is an SOE entry.
            if (buffer.ReadInt16(2) == 0)
            {
                entry = new AlarmLogEntry(domain, buffer);
                // A single device entry can expand into zero or more logical entries, one for each
                // bit whose state changed.
                alarms.AddRange(((AlarmLogEntry)entry).ParseAlarmData(buffer, parseDeviceLog));
            }
            else
            {
                entry = new SOELogEntry(domain, buffer);
                if (entry != null)
                {
                    alarms.Add(entry);
                }
            }
            return alarms;
        }

        /// <summary>
        /// Method that will create the appropriate derived LogEntry.
        /// </summary>
        /// <param name="buffer"></param>
        /// <remarks>
        /// This method can return an empty list or up to n entries for the provided buffer.
        /// </remarks>
        internal static List<LogEntry> ParseEntry(IDomain domain, DeviceReadData buffer)
        {
            return ParseEntry(domain, buffer, false);
        }

        /// <summary>
        /// Base Description Read-Only Property
        /// </summary>
        public virtual string Description
        {
            get
            {
                return _description;
            }
        }

        /// <summary>
        /// State Read-Only Property
        /// Uses the AlarmState Enum
        /// </summary>
        public AlarmState State
        {
            get
            {
                return _entryState;
            }
        }

        /// <summary>
        /// Base representation of when this log entry time happened.
        /// </summary>
        public DateTime EntryTime
        {
            get
            {
                return _entryTime;
            }
        }

        /// <summary>
        /// Base representation of the type of entry.
        /// </summary>
        public AlarmLogEntryType EntryType
        {
            get
            {
                return _entryType;
            }
        }

        /// <summary>
        /// Returns a localized string that represents the AlarmState.
        /// </summary>
        /// <returns></returns>
        public string GetStatusDescription()
        {
            return Alarms.GetStatusDescription(_entryState);
        }

        /// <summary>
        /// Parses the time portion of the log entry.
        /// </summary>
        /// <param name="buffer"></param>
        private void ParseEntryTime(DeviceReadData buffer)
        {
            int parsedYear = 0;
            int parsedMonth = 0;
            int parsedDay = 0;
            int parsedHour = 0;
            int parsedMinutes = 0;
            int parsedSeconds = 0;
            int parsedTime = 0;
            Exception e = null;

            this._entryTime = DateTime.MinValue;

            try
            {
                parsedMonth = buffer.ReadByte(MONTH_OFFSET);
                parsedDay = buffer.ReadByte(DAY_OFFSET);
                // The year byte is read as signed, so raw values 128 to 255 become negative.
                parsedYear = (sbyte)buffer.ReadByte(YEAR_OFFSET);
                parsedHour = buffer.ReadByte(HOUR_OFFSET);
                parsedMinutes = buffer.ReadByte(MINUTES_OFFSET);
                parsedSeconds = buffer.ReadByte(SECONDS_OFFSET);
                parsedTime = buffer.ReadInt16(MSEC_OFFSET);

                //Where parsedTime is the total millisecond count calculated from 8 or 32 millisecond increments.
                parsedTime = (1000 / ((Domain)_domain).ProductInfo.TimeFraction) * parsedTime;

                //Some devices would not return the full year through device query. Instead it would only return the digits after the decade, so 4 would be 2004.
                //This causes issues with SER entries as they would come back as year 0004. This change corrects the year issue. Note: PF device is the exception.
                if (((Domain)_domain).DeviceType != DeviceTypes.PF_FGEN)
                {
                    // Two-digit years are mapped into the 2000s. For example, a raw value of 4
                    // gives 2004.
                    parsedYear = parsedYear + 2000;
                }
                else
                {
                    // PF_FGEN years use a 1990 pivot: raw values below 90 map to 20xx, otherwise
                    // 19xx. For example, 95 gives 1995.
                    if (parsedYear < 90)
                    {
                        parsedYear = parsedYear + 2000;
                    }
                    else
                    {
                        parsedYear = parsedYear + 1900;
                    }
                }

                //Compensate for eeprom data wipe, reset to default.

                if (parsedYear <= 0)
                {
                    // The year is corrected after the century is added, so only a negative raw
                    // year, which a signed read allows, reaches this default.
                    parsedYear = 2000;
                }

                if (parsedMonth <= 0 || parsedMonth > 12)
                {
                    parsedMonth = 1;
                }

                if (parsedDay <= 0 || parsedDay > 31)
                {
                    parsedDay = 1;
                }

                if (parsedHour < 0 || parsedHour > 23)
                {
                    parsedHour = 0;
                }

                if (parsedMinutes < 0 || parsedMinutes > 59)
                {
                    parsedMinutes = 0;
                }

                if (parsedSeconds < 0 || parsedSeconds > 59)
                {
                    parsedSeconds = 0;
                }

                //There are 999 milliseconds, this is verified through testing if greater value than 999 will result in a conversion exception. 
                if (parsedTime < 0 || parsedTime > 999)
                {
                    parsedTime = 0;
                }

                _entryTime = new DateTime(parsedYear, parsedMonth, parsedDay, parsedHour, parsedMinutes, parsedSeconds, parsedTime, DateTimeKind.Local);
            }
            catch (Exception exc)
            {
                e = exc;
                // On failure _entryTime stays DateTime.MinValue and parsing continues, so the
                // entry is still created.
                Utils.AddExceptionToEventsLog(e, true);
            }
        }
    }

    /// <summary>
    /// AlarmLogEntry is the parsed representation of an entry returned from the device.
    /// </summary>
    public sealed partial class AlarmLogEntry : LogEntry
    {
        private unsafe CAlarm* pAlarm;
        private int _alarmStructureID;
        private int _securityLevel;
        private int _bitNumber;

        /// <summary>
        /// Main constructor for AlarmLogEntry
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="buffer"></param>
        internal AlarmLogEntry(IDomain domain, DeviceReadData buffer)
            : base(domain, buffer)
        {
            _entryType = AlarmLogEntryType.AlarmEntry;
        }
        /// <summary>
        /// Parses the portion of the memory buffer that contains the Alarm data.
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="parseDeviceLog">If false, the PLC state is used to determine the alarm state.
        /// IF true, the device is queried for alarm states.</param>
        internal unsafe List<LogEntry> ParseAlarmData(DeviceReadData buffer, [MarshalAs(UnmanagedType.U1)] bool parseDeviceLog)
        {
            var list = new List<LogEntry>();
            _alarmStructureID = buffer.ReadInt16(ALARM_STRUCTURE_OFFSET);

            // The 16-bit structure ID at offset 0 selects the native alarm group. An unknown ID
            // yields a null pointer and an empty result.
            CAlarm* alarm = Module1.AlarmListGetAt(*(int*)((byte*)this._domain.GetDocument() + 732), _alarmStructureID);
            AlarmStatus status;
            if (alarm != null)
            {
                _securityLevel = alarm->FSecurityLevel;
                int bitNumber = 0;
                int bitsPerWord = 8;
                int offset = 12;
                int bitCount = alarm->FnumBits;
                // Groups whose bit count is a multiple of 32 are stored as 32-bit words. All
                // others use one byte per 8 bits. For example, 64 bits take two uint32 words and
                // 12 bits take two bytes.
                if (bitCount % 32 == 0)
                {
                    bitsPerWord = 32;
                }
                int bitsScanned = 0;
                if (0 < bitCount)
                {
                    int delta = bitsPerWord / 8;
                    do
                    {
                        uint mask;
                        uint bits;
                        if (bitsPerWord == 32)
                        {
                            // Bits are scanned starting from the most significant bit of each word
                            // or byte, so bit number 0 maps to the MSB.
                            mask = 0x80000000;
                            bits = buffer.ReadUInt32(offset);
                        }
                        else
                        {
                            mask = 0x80;
                            bits = buffer.ReadByte(offset);
                        }
                        offset += delta;
                        if (0 < bitsPerWord)
                        {
                            // A whole word is always scanned, so bitNumber can go past FnumBits when
                            // the count is not a multiple of 8. For example, 12 bits scans 16.
                            int bitsLeft = bitsPerWord;
                            do
                            {
                                if ((bits & mask) != 0)
                                {
                                    status = AlarmStatus.Alarm;
                                }
                                else
                                {
                                    status = AlarmStatus.ClearAfterAlarm;
                                }
                                mask = mask >> 1;
                                AlarmStatus storedStatus = Module1.AlarmGetStatus(alarm, bitNumber);
                                // The comparison baseline is either the PLC-side state (AlarmGetStatus) or
                                // the device-side state (AlarmGetLogStatus). The matching setter below keeps the
                                // two tracks separate.
                                if (parseDeviceLog)
                                {
                                    storedStatus = Module1.AlarmGetLogStatus(alarm, bitNumber);
                                }
                                if (storedStatus != status)
                                {
                                    // A set bit going to ClearAfterAlarm is skipped while the
                                    // stored state is still Clear, so bits that were never raised
                                    // do not produce clear entries.
                                    if ((storedStatus != AlarmStatus.Clear) || (status != AlarmStatus.ClearAfterAlarm))
                                    {
                                        // Each change takes the parent entry's timestamp. The
                                        // stored state is then updated so the next buffer only
                                        // reports new transitions.
                                        list.Add(new AlarmLogEntry(alarm, _alarmStructureID, bitNumber, _entryTime, (AlarmState)status));
                                        if (parseDeviceLog)
                                        {
                                            Module1.AlarmSetLogStatus(alarm, bitNumber, status);
                                        }
                                        else
                                        {
                                            Module1.AlarmSetStatus(alarm, bitNumber, status);
                                        }
                                    }
                                }
                                bitNumber++;
                            }
                            while (--bitsLeft > 0);
                        }
                        bitsScanned += bitsPerWord;
                    }
                    while (bitsScanned < bitCount);
                }
            }
            return list;
        }


        /// <summary>
        /// Retrives the CAlarm ID
        /// </summary>
        internal int AlarmID
        {
            get
            {
                return _alarmStructureID;
            }
        }
        /// <summary>
        /// Retrieves the CAlarm security level
        /// </summary>
        internal int SecurityLevel
        {
            get
            {
                return _securityLevel;
            }
        }
        /// <summary>
        /// Retrieves the CAlarmEntry index
        /// </summary>
        internal int BitNumber
        {
            get
            {
                return _bitNumber;
            }
        }
        /// <summary>
        /// The description for the Alarm's current locale
        /// </summary>
        public override string Description
        {
            get
            {
                return get_Description(System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName);
            }
        }
        /// <summary>
        /// The name of the Alarm (not the description of the Entry)
        /// </summary>
        public string Name
        {
            get
            {
                return this[System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName];
            }
        }

        private static Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("ccTool.App.AlarmLogEntry");
    }

    /// <summary>
    /// A SOE Log Entry returned from the device.
    /// </summary>
    public sealed partial class SOELogEntry : LogEntry
    {
        private string _blockName;
        private string _portName;
        private int _blockNumber;
        private int _portNumber;
        private bool _state;

        /// <summary>
        /// Constructor for SOELogEntry
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="buffer"></param>
        internal SOELogEntry(IDomain domain, DeviceReadData buffer)
            : base(domain, buffer)
        {
            _entryType = AlarmLogEntryType.SOE_Entry;
            // SOE entries are always given the Cleared state, so InitializeAlarmTimes never treats
            // them as alarms. That method filters them by type anyway.
            _entryState = AlarmState.Cleared;
            ParseSOEData(buffer);
        }

        /// <summary>
        /// Retrieves the Block Name
        /// </summary>
        internal string BlockName
        {
            get { return _blockName; }
        }

        /// <summary>
        /// Retrieves the Device Input Name
        /// </summary>
        internal string PortName
        {
            get { return _portName; }
        }

        /// <summary>
        /// Retrieves the Device Input Number
        /// </summary>
        internal int OutputNumber
        {
            get { return _portNumber; }
        }
    }
 
    /// <summary>
    /// Manages the control buffer used by the device alarm log.  This class creates
    /// its controlBuffer from the device during construction. 
    /// </summary>
    partial class AlarmControlBuffer
    {
        /// <summary>
        /// The Name of the Control Buffer in memory
        /// </summary>
        static string ALARMS_CONTROL = "ALARM_CTRL";
        /// <summary>
        /// The Size of the Control Buffer
        /// </summary>
        static int ALARM_CMD_SIZE = 6; // 3 * USHORT

        private IDomain _domain;
        private int _bufferStart;
        private int _bufferEnd;
        private int _bufferPointer;
        private int _entrySize;
        private bool _valid;

        /// <summary>
        /// Read-Only Access to the Control Buffer's BufferStart
        /// </summary>
        public int BufferStart
        {
            get { return _bufferStart; }
        }

        /// <summary>
        /// Read-Only Access to the Control Buffer's BufferEnd
        /// </summary>
        public int BufferEnd
        {
            get { return _bufferEnd; }
        }

        /// <summary>
        /// Read-Only Access to the Control Buffer's BufferPointer
        /// </summary>
        public int BufferPointer
        {
            get { return _bufferPointer; }
        }

        /// <summary>
        /// Read-Only Access to the Control Buffer's EntrySize
        /// </summary>
        public int EntrySize
        {
            get { return _entrySize; }
        }

        /// <summary>
        /// ReadOnly Property that gets whether this instance is valid.
        /// </summary>
        public bool Valid
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return _valid;
            }
        }
    }

    /// <summary>
    /// Managed handle to the CMemoryStructure Structure.
    /// </summary>
    public class MemoryStructure
    {
        private string _displayValue;
        private string _asciiValue;

        internal MemoryStructure(string displayValue, string asciiValue)
        {
            _displayValue = displayValue;
            _asciiValue = asciiValue;
        }

        /// <summary>
        /// Accesss to the string representation of the memory
        /// </summary>
        public string DisplayString
        {
            get
            {
                return _displayValue;
            }
        }

        /// <summary>
        /// Access to the ascii representation of the memory
        /// </summary>
        public string AsciiString
        {
            get
            {
                return _asciiValue;
            }
        }
    }

    /// <summary>
    /// Managed interface to device memory
    /// </summary>
    public partial class MemoryViewController : IDisposable
    {
        private IDomain _domain;
        private DisplayMode _displayMode;
        private Basler.BESTCOMSPro.Utilities.NumberBaseType _base;
        private EngineeringUnits _engUnits;
        private IODataType _dataType;
        private bool _isLittleEndian;

        /// <summary>
        /// Main constructor for MemoryViewController
        /// </summary>
        /// <param name="domain"></param>
        internal unsafe MemoryViewController(IDomain domain)
        {
            // Setup the managed private variables
            this._domain = domain;
            this._displayMode = DisplayMode.Word16;

            // This allocates 0x14 (20) bytes of native storage for CEngineerUnits. If the
            // allocation fails, a null pointer is handed to EngineeringUnits.
            var _engUnitMngd = (CEngineerUnits*)Basler.BESTCOMSPro.ccTool.App.Module1.@new(0x14u);
            if (_engUnitMngd != null)
            {
                _engUnitMngd = Basler.BESTCOMSPro.ccTool.App.Module1.ConstructEngineerUnits(_engUnitMngd);
            }
            _engUnits = new EngineeringUnits(_engUnitMngd);
        }

        /// <summary>
        /// Releases the engineering units.
        /// </summary>
        private void Cleanup(bool disposing)
        {
            if (_engUnits != null)
            {
                _engUnits.Dispose();
            }
        }

        /// <summary>
        /// Controls the display mode of the memory viewer
        /// </summary>
        public DisplayMode DisplayMode
        {
            get { return _displayMode; }
            set { _displayMode = value; }
        }

        /// <summary>
        /// Controls the base mode of the memory viewer
        /// </summary>
        public Basler.BESTCOMSPro.Utilities.NumberBaseType DisplayBase
        {
            get { return _base; }
            set { _base = value; }
        }

        /// <summary>
        /// Read-Only.  Returns the EngineeringUnits object used in 
        /// Float DisplayMode
        /// </summary>
        public EngineeringUnits EngineerUnits
        {
            get { return _engUnits; }
        }

        /// <summary>
        /// ReadWrite property that Gets or Sets the IODataType used
        /// when writing to memory from the view via a column click.
        /// </summary>
        public IODataType DataType
        {
            get
            {
                return _dataType;
            }
            set
            {
                _dataType = value;
            }
        }

        /// <summary>
        /// ReadWrite property that Gets or Sets whether the data being
        /// passed to and from the device is treated as Little or Big Endian.
        /// </summary>
        public bool IsLittleEndian
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return _isLittleEndian;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                _isLittleEndian = value;
            }
        }

        /// <summary>
        /// Writes a value at the specified address. 
        /// </summary>
        /// <param name="startAddress">The starting address of the memory that is to be written to.</param>
        /// <param name="data">The bytes that are to be written.</param>
        /// <param name="disableVerification">Whether or not to verify that write was done correctly.</param>
        /// <returns></returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool WriteMemory(uint startAddress, List<byte> data, [MarshalAs(UnmanagedType.U1)] bool disableVerification)
        {
            DeviceWriteData wData = new DeviceWriteData();
            wData.AddByteArray(data);
            
            // The final argument is always passed as true, and only disableVerification is exposed
            // to callers.
            return _domain.Connection.WriteMemory(startAddress, wData, !disableVerification, true);
        }

        /// <summary>
        /// Converts the passed-in byte to an acsII representation, if possible.
        /// </summary>
        /// <param name="value"></param>
        [return: MarshalAs(UnmanagedType.U2)]
        private char ConvertByteToAscii(byte value)
        {
            if (Char.IsControl((char)value))
            {
                // Control characters are shown as '.' in the ASCII column so the line layout stays
                // intact.
                return Convert.ToChar(".");
            }
            else
            {
                return Convert.ToChar(value);
            }
        }

        #region IDisposable Members

        /// <summary>
        /// Dispose to free any unmanaged resources
        /// </summary>
        /// <param name="disposing">If false, nothing is released.</param>

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                this.Cleanup(disposing);
            }
        }

        /// <summary>
        /// Public Dispose interface
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
    }

    /// <summary>
    /// Managed type for Trend Chart channels
    /// </summary>
    public class ChannelData : IDisposable
    {
        private unsafe CChannelData* pChannel;
        protected IDomain _domain;

        /// <summary>
        /// Creates the ChannelData object.
        /// </summary>
        /// <param name="domain"></param>
        /// <param name="data"></param>
        internal unsafe ChannelData(IDomain domain, CChannelData* data)
        {
            pChannel = data;
            _domain = domain;
        }

        /// <summary>
        /// Cleans up the pointer.
        /// </summary>
        private unsafe void Cleanup(bool disposing)
        {
            // This only drops references. The native CChannelData is not freed here, so its owner
            // must keep it alive while this object is in use.
            pChannel = null;
            this._domain = null;
        }

        /// <summary>
        /// Cleans up the pointer when finalizing.
        /// </summary>
        private unsafe void FinalCleanup()
        {
            pChannel = null;
            this._domain = null;
        }

        /// <summary>The channel's name.</summary>
        public unsafe string Name
        {
            get { return new string(pChannel->m_name); }
        }

        /// <summary>The block whose output the channel records.</summary>
        public unsafe string AssignedBlockName
        {
            get { return new string(pChannel->m_blockName); }
        }

        /// <summary>The output the channel records.</summary>
        public unsafe string AssignedOutputName
        {
            get { return new string(pChannel->m_outputName); }
        }

        /// <summary>
        /// Releases unmanaged resources. This method is protected so derived classes can call it.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                Cleanup(disposing);
                return;
            }
            FinalCleanup();
        }

        /// <summary>
        /// Read/Write property that determines whether to display this channel when
        /// the trend chart is invoked.
        /// </summary>
        public unsafe bool Visible
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // The offsets used by these properties come from the native CChannelData layout:
                // 0x10 is the visible flag, 0x14 the color, 0x18 the scale, 0x1c the height, 0x24
                // OriginY, 0x28 the center value, 0x2c the minimum and 0x30 the maximum.
                return Convert.ToBoolean((*(int*)((byte*)this.pChannel + 0x10)));
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                (*(int*)((byte*)this.pChannel + 0x10)) = (value ? 1 : 0);
            }
        }

        /// <summary>
        /// Read/Write property that defines the System Color to use when drawing
        /// this channel in the trend chart.
        /// </summary>
        public unsafe Color Color
        {
            get
            {
                return ColorTranslator.FromWin32(*(int*)((byte*)this.pChannel + 0x14));
            }
            set
            {
                // ToWin32 packs the color as 0x00BBGGRR, so alpha is lost and FromWin32 returns an
                // opaque color.
                (*(int*)((byte*)this.pChannel + 20)) = ColorTranslator.ToWin32(value);
            }
        }

        /// <summary>
        /// Read/Write property that defines the vertical scale for drawing the minimum to
        /// maximum range for this channel in the trend chart.
        /// </summary>
        public unsafe float VerticalScale
        {
            get
            {
                return *(float*)((byte*)this.pChannel + 0x18);
            }
            set
            {
                *(float*)((byte*)this.pChannel + 24) = value;
            }
        }

        /// <summary>
        /// Read-Only property to retreive the vertical height used in drawing the
        /// minimum to maximum range for this channel in the trend chart.
        /// </summary>
        public unsafe int VerticalHeight
        {
            get { return *(int*)((byte*)this.pChannel + 0x1c); }
        }

        /// <summary>
        /// Read-Only property to retreive the OriginY used to draw this channel's
        /// min to max range in the trend chart.
        /// </summary>
        public unsafe int OriginY
        {
            get { return (*(int*)((byte*)this.pChannel + 0x24)); }
        }

        /// <summary>
        /// Read/Write property that defines the middle value between MinValue and
        /// MaxValue.  This property drives where the zero point is drawn in the
        /// trend chart for this channel.
        /// </summary>
        public unsafe float CenterValue
        {
            get
            {
                return *(float*)((byte*)this.pChannel + 0x28);
            }
            set
            {
                *(float*)((byte*)this.pChannel + 40) = value;
            }
        }

        /// <summary>
        /// Read-only property that pulls Zero y location from the draw area.
        /// </summary>
        public unsafe int ZeroYValue
        {
            get
            {
                return Basler.BESTCOMSPro.ccTool.App.Module1.ChannelZeroY(this.pChannel);
            }
        }

        /// <summary>
        /// Read/Write Min Value
        /// </summary>
        public unsafe float MinValue
        {
            get
            {
                return *(float*)((byte*)this.pChannel + 0x2c);
            }
            set
            {
                *(float*)((byte*)this.pChannel + 0x2c) = value;
            }
        }

        /// <summary>
        /// Read/Write Max Value
        /// </summary>
        public unsafe float MaxValue
        {
            get
            {
                return *(float*)((byte*)this.pChannel + 0x30);
            }
            set
            {
                *(float*)((byte*)this.pChannel + 0x30) = value;
            }
        }

        /// <summary>
        /// Read-Only data list of this channel
        /// </summary>
        public unsafe DataList Data
        {
            get
            {
                // A new DataList is created on every call, and each one wraps the same native
                // channel.
                return new DataList(this._domain, this.pChannel);
            }
        }

        /// <summary>
        /// Clears the pointers after dispose.
        /// </summary>
        private unsafe void Cleanup()
        {
            pChannel = null;
            this._domain = null;
        }

        #region IDisposable Members

        /// <summary>
        /// Dispose method.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
