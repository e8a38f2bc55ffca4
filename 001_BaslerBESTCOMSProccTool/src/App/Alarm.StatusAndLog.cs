using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Communications;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of Alarm: its source name, kept in its CAlarm.</summary>
    public partial class Alarm
    {
        public unsafe string Source
        {
            get { return new string(pInner->source); }
        }

        protected virtual void Dispose(bool disposing)
        {
            if (disposing && _alarmEntryList != null) _alarmEntryList.Clear();
        }
    }

    /// <summary>The rest of AlarmEntry: the state and description of its bit.</summary>
    public partial class AlarmEntry
    {
        /// <summary>Set is an alarm, cleared after an alarm is cleared, never set is no alarm.</summary>
        public unsafe AlarmState Status
        {
            get { return StateOf(Module1.AlarmGetStatus(pAlarm, _bitNumber)); }
        }

        /// <summary>The bit's description; the device gives one text for every language.</summary>
        public unsafe string this[string language]
        {
            get { return Module1.AlarmDescription(pAlarm, _bitNumber); }
        }

        internal static AlarmState StateOf(AlarmStatus status)
        {
            switch (status)
            {
                case AlarmStatus.Alarm: return AlarmState.Alarm;
                case AlarmStatus.ClearAfterAlarm: return AlarmState.Cleared;
                default: return AlarmState.NoAlarm;
            }
        }
    }

    /// <summary>The rest of AlarmLogEntry: an entry for one bit of an alarm structure.</summary>
    public sealed partial class AlarmLogEntry
    {
        internal unsafe AlarmLogEntry(CAlarm* alarm, int alarmStructureID, int bitNumber, DateTime entryTime, AlarmState state)
            : base(AlarmLogEntryType.AlarmEntry, Module1.AlarmDescription(alarm, bitNumber), state, entryTime)
        {
            pAlarm = alarm;
            _alarmStructureID = alarmStructureID;
            _bitNumber = bitNumber;
            _securityLevel = alarm->FSecurityLevel;
        }

        public unsafe string get_Description(string language)
        {
            return pAlarm == null ? _description : Module1.AlarmDescription(pAlarm, _bitNumber);
        }

        public unsafe string this[string language]
        {
            get { return pAlarm == null ? string.Empty : new string(pAlarm->source); }
        }
    }

    /// <summary>
    /// The rest of SOELogEntry: a sequence-of-events entry holds the block number (16 bits), the
    /// port number and the new state (a byte each) after the time stamp.
    /// </summary>
    public sealed partial class SOELogEntry
    {
        private void ParseSOEData(DeviceReadData buffer)
        {
            _blockNumber = buffer.ReadInt16(PAYLOAD_OFFSET);
            _portNumber = buffer.ReadByte(PAYLOAD_OFFSET + 2);
            _state = buffer.ReadByte(PAYLOAD_OFFSET + 3) != 0;
            IBlock block = ((Domain)_domain).BlockList.GetBlock(_blockNumber);
            _blockName = block == null ? string.Empty : block.BlockName;
            IBlockIO port = block == null ? null : block.FindOutput(_portNumber);
            _portName = port == null ? string.Empty : port.Name;
        }
    }

    /// <summary>
    /// The rest of AlarmControlBuffer: where the device keeps its alarm log, from the ALARM_CTRL
    /// table after its command words, as AlarmsWorker reads it: the write pointer, the start and end
    /// of the buffer (32 bits each) and the entry size (16 bits).
    /// </summary>
    partial class AlarmControlBuffer
    {
        internal AlarmControlBuffer(IDomain domain)
        {
            _domain = domain;
            foreach (TableEntry entry in ((Domain)domain).TablesList)
            {
                if (entry == null || entry.Name != ALARMS_CONTROL) continue;
                DeviceReadData data = domain.ReadMemory(entry.StartAddress, ALARM_CMD_SIZE + 14);
                if (data != null && data.Count >= ALARM_CMD_SIZE + 14)
                {
                    _bufferPointer = data.ReadInt32(ALARM_CMD_SIZE);
                    _bufferStart = data.ReadInt32(ALARM_CMD_SIZE + 4);
                    _bufferEnd = data.ReadInt32(ALARM_CMD_SIZE + 8);
                    _entrySize = data.ReadInt16(ALARM_CMD_SIZE + 12);
                    _valid = _bufferEnd > _bufferStart && _entrySize > 0;
                }
                break;
            }
        }
    }
}
