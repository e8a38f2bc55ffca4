namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Alarm States
    /// </summary>
    public enum AlarmState : int
    {
        /// <summary>
        /// The later members are implicitly 1 to 5. Reordering changes their stored values.
        /// </summary>
        NoAlarm = 0,
        Cleared,
        AckCleared,
        Alarm,
        AckAlarm,
        Event,
        // The alarms the main library (002) picks out to announce: those in alarm.
        Pick = Alarm,
        // ScreenLibrary (014): alarms in alarm (active, repeated) and utility events.
        Active = Alarm,
        Repeated = AckAlarm,
        Utility = Event,
        // The shell library (013): alarms and events not yet acknowledged, alarms acknowledged.
        UNACKNOWLEDGED_ALARM = Alarm,
        ACKNOWLEDGED_ALARM = AckAlarm,
        UNACKNOWLEDGED_EVENT = Event
    }
}
