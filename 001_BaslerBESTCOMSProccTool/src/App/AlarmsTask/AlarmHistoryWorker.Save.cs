using System.Globalization;

namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    /// <summary>
    /// The rest of AlarmHistoryWorker: keeping the alarm log read from the device. Each entry
    /// goes to the program's event log with its time, state and description.
    /// </summary>
    partial class AlarmHistoryWorker
    {
        private void Save(AlarmLog alarmLog)
        {
            foreach (LogEntry entry in alarmLog.Log)
            {
                Utils.AddEventToEventsLog(string.Format(CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss.fff} {1} {2}",
                    entry.EntryTime, Alarms.GetStatusDescription(entry.State), entry.Description));
            }
        }
    }
}
