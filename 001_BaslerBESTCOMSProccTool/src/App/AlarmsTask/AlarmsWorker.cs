/*
 * Polls a device's alarm log, a ring buffer in device memory, on a background thread, and reports
 * each batch of new raw entries as progress. A small state machine runs one step per interval.
 * Initialize reads the 16-bit alarm counter from the state table, CheckInitialize repeats the
 * first read until it succeeds, and Normal then reads whatever was written since the last read.
 * Each read first refreshes the buffer's start, end, write pointer and entry size from the control
 * header. It then reads one contiguous range, or, when the pointer has wrapped, the tail up to the
 * end followed by the head from the start. When the counter shows more than 250 new alarms, only
 * the last 100 entries are read. The interval comes from the shared app settings in seconds and is
 * re-read whenever those settings change.
 */
using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.TracerX;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using System.Threading;

namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    class AlarmsWorker : WorkerBase<TaskArguments, TaskProgress, bool>, IDatabaseObserver
    {
        private TaskArguments _arguments;
        private int _interval;
        /// <summary>
        /// Address up to which entries have been reported. UInt32.MaxValue means nothing has been
        /// read yet, and makes ReadAlarms choose between a full and a partial first read.
        /// </summary>
        private UInt32 _lastRead;
        /// <summary>
        /// _bufferStart, _bufferEnd and _bufferPtr are device addresses taken from the control
        /// header, and each ParseControlBuffer call refreshes them.
        /// </summary>
        private UInt32 _bufferStart;
        private UInt32 _bufferEnd;
        private UInt32 _bufferPtr;
        private int _entrySize;
        private AlarmsWorkerStates _currentState;
        /// <summary>
        /// Values of the device's 16-bit alarm counter: the one seen at Initialize, and the latest
        /// one read, which is the baseline for the next Normal step.
        /// </summary>
        private UInt32 _initialAlarmsCount;
        private UInt32 _currentAlarmsCount;

        private const int ALARM_CMD_SIZE = 6;
        /// <summary>
        /// MAX_ALARMS is the number of entries read when catching up. LIMIT_ALARMS is the counter
        /// jump beyond which only those entries are read.
        /// </summary>
        private const int MAX_ALARMS = 100;
        private const int LIMIT_ALARMS = 250;
        private const int BASE_SLEEP = 250;

        private Logger log;

        /// <summary>
        /// Defines the various states of the worker.  Common state is Normal
        /// other states have to do with startup
        /// </summary>
        private enum AlarmsWorkerStates
        {
            /// <summary>
            /// Reset the state machine on entering task
            /// </summary>
            Reset = 0,
            /// <summary>
            /// normal state - check for new alarms each iteration
            /// </summary>
            Normal = 3,
            /// <summary>
            /// check for the initial count
            /// </summary>
            CheckInitialize = 2,
            /// <summary>
            /// get the initial count
            /// </summary>
            Initialize = 1
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="arguments">Contains information needed by the worker to perform its
        /// function.</param>
        internal AlarmsWorker(TaskArguments arguments)
          : base(arguments)
        {
            _arguments = arguments;
            _interval = 5000;
            // Starts as the sentinel, so the first read goes through the first-read path in
            // ReadAlarms.
            _lastRead = UInt32.MaxValue;
            _currentState = AlarmsWorkerStates.Reset;

            bool fullyConstructed = false;
            try
            {
                GetAppSettings();
                // Subscribing lets NotifyAppSettingsChange update the interval while the loop
                // runs, and Dispose removes the subscription.
                AppDatabase.SubscribeToAppSettingsChanges(this);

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
        /// Clean up when worker thread dies.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    // Unsubscribing means the settings store no longer notifies this worker.
                    // base.Dispose runs in the finally even if unsubscribing throws.
                    AppDatabase.UnSubscribeToAppSettingsChanges(this);
                }
                finally
                {
                   
                    base.Dispose(true);
                }
            }
            else
                base.Dispose(false);
        }

        #region IWorker implementation

        /// <summary>
        /// Entry point for the worker thread, called by base. This is the main loop
        /// of the worker thread. The alarm log is checked once every configured interval,
        /// sleeping in steps of 250 ms in between.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        protected override bool DoWork(TaskArguments arguments)
        {
            this._arguments = arguments;
            // Each run starts from Initialize, so a restarted worker re-reads the counter instead
            // of resuming Normal.
            this._currentState = AlarmsWorkerStates.Initialize;

            int interval = _interval;
            int sleepTime = interval;
            // With the default 5 s interval, 5000 / 250 gives 20 sleeps, so a state step runs
            // about every 5 seconds.
            int numSleeps = Convert.ToInt32(Math.Ceiling((double)(interval / BASE_SLEEP)));
            int loopCount = 0;
            bool loopDelay = false;

            /* Task Loop */
            if (!InterruptionRequested)
            {
                do
                {
                    // loopDelay is false only on the first pass, so the first step runs without
                    // waiting. After each step the counter restarts and the loop sleeps numSleeps
                    // times before the next step.
                    if (!loopDelay || (loopCount >= numSleeps))
                    {
                        switch (_currentState)
                        {
                            case AlarmsWorkerStates.Initialize:
                                this._initialAlarmsCount = this.GetAlarmsCount();
                                _currentState = AlarmsWorkerStates.CheckInitialize;
                                break;

                            case AlarmsWorkerStates.CheckInitialize:
                                // CheckInitialize is retried each interval until a read succeeds,
                                // and only then does the worker move to Normal.
                                if (this.ProcessCheckInitializeState())
                                {
                                    _currentState = AlarmsWorkerStates.Normal;
                                }
                                break;

                            case AlarmsWorkerStates.Normal:
                                this.ProcessNormalState();
                                break;

                            default:
                                break;
                        }

                        loopDelay = true;
                        loopCount = 0;
                    }
                    else
                    {
                        loopCount++;
                        interval = _interval;

                        // A changed interval is picked up mid-wait by recomputing the sleep count.
                        if (interval != sleepTime)
                        {
                            // Recalc number of sleeps.
                            numSleeps = Convert.ToInt32(Math.Ceiling((double)(interval / BASE_SLEEP)));
                            sleepTime = _interval;
                        }

                        Thread.Sleep(BASE_SLEEP);
                    }
                } while (!InterruptionRequested);
            }

            log.Verbose("Exit AlarmsTask loop");
            return false;
        }

        #endregion
        #region IObserver Members

        public virtual void NotifyAppSettingsChange()
        {
            GetAppSettings();
        }

        #endregion

        private void GetAppSettings()
        {
            int iTime;

            // Get the new interval.
            if (!int.TryParse(AppDatabase.ReadSettingShared(AppSettingsEnum.AlarmsTaskInterval, "5"), out iTime))
            {
                // A non-integer setting is replaced by 5 and written back.
                iTime = 5;
                AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.AlarmsTaskInterval, iTime.ToString());
            }

            // Convert to milliseconds.
            TimeSpan interval = TimeSpan.FromSeconds(iTime);
            // The setting is in seconds, so "5" becomes 5000 ms.
            this._interval = Convert.ToInt32(interval.TotalMilliseconds);
        }

        /// <summary>
        /// Parse the control buffer allocated for the alarm log.
        /// </summary>
        private void ParseControlBuffer()
        {
            TaskArguments args = _arguments;
            int byteCount = args.HeaderEndAddress - args.HeaderStartAddress;

            // The header must be at least 20 bytes so the 2-byte entry size at offset 18 fits. A
            // shorter header or a failed read leaves the previous addresses and size in place.
            if (byteCount >= 20)
            {
                DeviceReadData deviceData = args.GetDomain().ReadMemory(args.HeaderStartAddress, byteCount);
                if (deviceData.Status == ConnectStatus.Success)
                {
                    _bufferPtr = (UInt32)deviceData.ReadInt32(6);
                    _bufferStart = (UInt32)deviceData.ReadInt32(10);
                    _bufferEnd = (UInt32)deviceData.ReadInt32(14);
                    _entrySize = deviceData.ReadInt16(18);
                }
            }
        }

        /// <summary>
        /// This is the check-initialize state behavior.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool ProcessCheckInitializeState()
        {
            bool ok;

            // Counts alarms since Initialize, and this call also stores the current counter as the
            // baseline for Normal steps. More than 250 new alarms reads only the last 100 entries;
            // otherwise everything since the last read is read. On success, the read position
            // moves to the write pointer just parsed.
            if (this.GetNewAlarmsCount(_initialAlarmsCount) > LIMIT_ALARMS)
            {
                ok = ReadLastAlarms();
                if (ok)
                    _lastRead = _bufferPtr;
            }
            else
            {
                ok = this.ReadAlarms();
                if (ok)
                    _lastRead = _bufferPtr;
            }
            return ok;
        }

        /// <summary>
        /// This is the normal state behavior.
        /// </summary>
        private void ProcessNormalState()
        {
            UInt32 lastCount = this._currentAlarmsCount;
            // Compares the counter with the value stored by the previous step, then reads.
            // Whichever branch runs, success moves _lastRead to the pointer that read saw. A
            // failed read leaves _lastRead unchanged, so the same range is tried again next
            // interval.
            int getNewCount = Convert.ToInt32(GetNewAlarmsCount(lastCount));

            if (getNewCount > LIMIT_ALARMS)
            {
                if (this.ReadLastAlarms())
                    _lastRead = _bufferPtr;
            }
            else if (getNewCount > 0)
            {
                if (this.ReadAlarms())
                    _lastRead = _bufferPtr;
            }
            else
            {
                if (this.ReadAlarms())
                    _lastRead = _bufferPtr;
            }
        }

        /// <summary>
        /// Read the last 100 alarms in the log.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool ReadLastAlarms()
        {
            UInt32 numEntries;
            UInt32 readCount;
            DeviceReadData readDevData;
            Int32 readAddress;

            bool isOk = false;
            // Byte length of 100 entries. For example, a 16-byte entry gives 1600 bytes.
            UInt32 lastEntry = (UInt32)(_entrySize * MAX_ALARMS);

            this.ParseControlBuffer();

            UInt32 currentEntry = _bufferPtr;
            UInt32 startAddress = _bufferStart;

            // If more than that lies between the buffer start and the write pointer, the last 100
            // entries are contiguous and end at the pointer. For example, a pointer at start +
            // 2000 reads 1600 bytes from pointer − 1600.
            if ((currentEntry - startAddress) > lastEntry)
            {
                readAddress = (int)(currentEntry - lastEntry);
                DeviceReadData devData = _arguments.GetDomain().ReadMemory(readAddress, (int)lastEntry);
                if (devData.Status == ConnectStatus.Success)
                {
                    isOk = ParseBuffer(devData);
                }
                else
                {
                    log.Warn("AlarmsWorker::ReadLastAlarms - Unable to read Alarm Log.");
                }
            }
            else
            {
                int start;
                DeviceReadData headData;

                // Wrap to the end of the buffer and read that first...
                numEntries = startAddress - currentEntry + lastEntry;
                // Otherwise the part before the start comes from the end of the buffer. In UInt32,
                // start − pointer underflows, but adding lastEntry brings the value back. For
                // example, a pointer at start + 600 with 1600 gives 1000 bytes read from end −
                // 1000, then 600 bytes from start.
                start = (int)_bufferEnd - (int)numEntries;

                readDevData = _arguments.GetDomain().ReadMemory(start, (int)numEntries);
                if (readDevData.Status == ConnectStatus.Success)
                {
                    startAddress = _bufferStart;
                    numEntries = (UInt32)((int)_bufferPtr - (int)startAddress);
                    readCount = startAddress;

                    headData = _arguments.GetDomain().
                               ReadMemory((Int32)readCount, (Int32)numEntries);

                    log.VerboseFormat("ReadLastAlarms (wrap #2), start {0:X}, byteCount {1:X}", (Int32)readCount, (Int32)numEntries);

                    if (headData.Status == ConnectStatus.Success)
                    {
                        // The tail goes first and the head second, so the bytes stay in write
                        // order.
                        readDevData.Append(headData);
                        isOk = ParseBuffer(readDevData);
                    }
                    else
                    {
                        log.Warn("AlarmsWorker::ReadLastAlarms - Unable to read Alarm Log.");
                    }
                }
                else
                {
                    log.Warn("AlarmsWorker::ReadLastAlarms - Unable to read Alarm Log.");
                }
            }

            return isOk;
        }

        /// <summary>
        /// Read alarms from last read location to current location.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool ReadAlarms()
        {
            bool ok = false;

            ParseControlBuffer();

            UInt32 currentAlarmsCount = _bufferPtr;
            UInt32 lastRead;

            // A pointer at the buffer start means the log is empty, and a pointer equal to
            // _lastRead means nothing is new. Both cases return false, so the caller leaves
            // _lastRead unchanged.
            if (currentAlarmsCount > _bufferStart)
            {
                lastRead = _lastRead;
                if (currentAlarmsCount != lastRead)
                {
                    // On the first read, a wrapped buffer is read whole; otherwise reading starts
                    // at the buffer start.
                    if (lastRead == UInt32.MaxValue)
                    {
                        if (this.DidBufferWrap())
                        {
                            ok = this.ReadEntireBuffer();
                        }
                        else
                        {
                            _lastRead = _bufferStart;
                            ok = this.ReadPartialBuffer();
                        }
                    }
                    else
                    {
                        ok = this.ReadPartialBuffer();
                    }
                }
            }

            return ok;
        }

        /// <summary>
        /// Parse the device log.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool ParseBuffer(DeviceReadData buffer)
        {
            // An empty read counts as success without reporting anything. Every non-empty buffer
            // is reported, so this method never returns false.
            if (buffer.Count <= 0)
            {
                return true;
            }

            UpdateProgress(buffer);
            return true;
        }

        /// <summary>
        /// Log entries have been collected. Create an AlarmLog object and pass it
        /// back to the Task.
        /// </summary>
        private void UpdateProgress(DeviceReadData buffer)
        {
            // The local AlarmLog shadows the logger field, which is reached through this.log.
            // WorkerProgressSignal passes the batch to the base worker's progress reporting.
            AlarmLog log = new AlarmLog(_arguments.GetDomain(), buffer);
            if (log != null)
            {
                this.log.VerboseFormat("UpdateProgress: {0} new alarm entries", log.Count);
                TaskProgress progress = new TaskProgress(_arguments.GetDomain(), log);
                WorkerProgressSignal(progress);
            }
        }

        /// <summary>
        /// Get the current Alarms Count
        /// </summary>
        private UInt32 GetAlarmsCount()
        {
            UInt32 address;
            DeviceReadData deviceData;
            UInt16 alarmsCount;

            TaskArguments args = _arguments;

            address = (UInt32)args.StateTableAddress;
            // The counter is the first 2 bytes at the state table address. A failed read returns
            // UInt16.MaxValue, 65535.
            deviceData = args.GetDomain().ReadMemory((Int32)address, 2);
            if (deviceData.Status == ConnectStatus.Success)
            {
                alarmsCount = (UInt16)deviceData.ReadInt16(0);
            }
            else
            {
                alarmsCount = UInt16.MaxValue;
            }

            return alarmsCount;
        }

        /// <summary>
        /// Get the number of new alarms.
        /// </summary>
        private UInt32 GetNewAlarmsCount(UInt32 lastCount)
        {
            // Gives the difference from lastCount, allowing for the 16-bit counter rolling over.
            // Last 10 and current 15 give 5, last 65530 and current 4 give (4 − 65530) + 65535 =
            // 9, and equal values give 0. The counter just read is stored in _currentAlarmsCount.
            int newCount = Convert.ToInt32(this.GetAlarmsCount());

            if (newCount >= 0)
            {
                _currentAlarmsCount = (UInt32)newCount;
                newCount = 0;

                if (_currentAlarmsCount > lastCount)
                {
                    newCount = (int)(_currentAlarmsCount - lastCount);
                }
                else if (_currentAlarmsCount < lastCount)
                {
                    newCount = (int)(_currentAlarmsCount - lastCount) + UInt16.MaxValue;
                }
            }
            return (UInt32)newCount;
        }

        /// <summary>
        /// Determine if the buffer has wrapped.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool DidBufferWrap()
        {
            IEnumerator<byte> data;
            DeviceReadData deviceData;
            bool doesWrap = false;

            int numEntries;

            // Checks the last five entries before the buffer end. Any nonzero byte there is taken
            // to mean the writer has reached the end and wrapped, and a failed read counts as not
            // wrapped.
            numEntries = _entrySize * 5;
            deviceData = _arguments.GetDomain().ReadMemory
                ((int)this._bufferEnd - numEntries, numEntries);

            if (deviceData.Status == ConnectStatus.Success)
            {
                data = deviceData.Buffer.GetEnumerator();
                try
                {
                    while (data.MoveNext())
                    {
                        if (data.Current != 0)
                        {
                            doesWrap = true;
                            break;
                        }
                    }
                }
                finally
                {
                    if (data != null)
                        data.Dispose();
                }
            }
            return doesWrap;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        private bool ReadEntireBuffer()
        {
            int addr;
            log.VerboseFormat("Read Entire Alarms Buffer, start {0:X}, end {1:X}, current {2:X}, entrySize {3}", _bufferStart, _bufferEnd, _bufferPtr, _entrySize);

            DeviceReadData readDevData;
            UInt32 numEntries;

            bool ok = false;
            UInt32 currentEntry = _bufferPtr;

            // Once the buffer has wrapped, the oldest entries run from the write pointer to the
            // end and the newest from the start to the pointer. Reading in that order and
            // appending keeps the bytes in write order.
            numEntries = _bufferEnd - currentEntry;
            addr = (int)currentEntry;

            readDevData = _arguments.GetDomain().ReadMemory(addr, (Int32)numEntries);
            if (readDevData.Status == ConnectStatus.Success)
            {
                // An interruption between the reads skips the head read and the parse, and the
                // method returns false. A failed head read still parses the tail on its own.
                if (!this.InterruptionRequested)
                {
                    DeviceReadData headData;

                    addr = (int)_bufferStart;
                    numEntries = (UInt32)(_bufferPtr - addr);
                
                    log.VerboseFormat("ReadEntireBuffer 2, start {0:X}, readCount {1}", addr, numEntries);

                    headData = _arguments.GetDomain().ReadMemory(addr, (Int32)numEntries);
                    if (headData.Status == ConnectStatus.Success)
                    {
                        readDevData.Append(headData);
                    }
                    else
                    {
                        log.Warn("AlarmsWorker::ReadEntireBuffer - Unable to read Alarm Log.");
                    }
                }

                if (!this.InterruptionRequested)
                {
                    ok = this.ParseBuffer(readDevData);
                }
            }
            else
            {
                log.Warn("AlarmsWorker::ReadEntireBuffer - Unable to read Alarm Log.");
            }

            return ok;
        }

        /// <summary>
        /// Read a partial buffer.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        private bool ReadPartialBuffer()
        {
            UInt32 numEntries;
            Int32 readAddress;

            bool ok = false;
            UInt32 currentEntry = _bufferPtr;
            UInt32 lastEntry = _lastRead;

            // Without a wrap, the new entries lie between _lastRead and the pointer. For example,
            // last read at 0x1000 and pointer at 0x1040 reads 0x40 bytes.
            if (currentEntry > lastEntry)
            {
                DeviceReadData readDevData;
                numEntries = currentEntry - lastEntry;
                readAddress = (int)lastEntry;
                readDevData = _arguments.GetDomain().ReadMemory(readAddress, (Int32)numEntries);
                if (readDevData.Status == ConnectStatus.Success)
                    ok = ParseBuffer(readDevData);
                else
                {
                    log.Warn("AlarmsWorker::ReadPartialBuffer - Unable to read Alarm Log.");
                }
            }
            else
            {
                DeviceReadData readDevData;
                DeviceReadData readDevData2;
                int start;

                // Wrap to the end of the buffer and read that first...
                numEntries = _bufferEnd - lastEntry;
                // When the pointer is at or below _lastRead, the writer has wrapped. The bytes
                // from _lastRead to the end come first, then those from the start up to the
                // pointer.
                start = (int)lastEntry;

                readDevData = _arguments.GetDomain().ReadMemory(start, (Int32)numEntries);

                if (readDevData.Status == ConnectStatus.Success)
                {
                    UInt32 readCount;

                    readCount = _bufferStart;
                    numEntries = (UInt32)((int)_bufferPtr - (int)readCount);
                    start = (int)readCount;

                    readDevData2 = _arguments.GetDomain().ReadMemory(start, (Int32)numEntries);
                    
                    if (readDevData2.Status == ConnectStatus.Success)
                    {
                        readDevData.Append(readDevData2); ;
                        ok = this.ParseBuffer(readDevData);
                    }
                    else
                    {
                        log.Warn("AlarmsWorker::ReadPartialBuffer - Unable to read Alarm Log.");
                    }
                }
                else
                {
                    log.Warn("AlarmsWorker::ReadPartialBuffer - Unable to read Alarm Log.");
                }
            }
            return ok;
        }
    }
}
