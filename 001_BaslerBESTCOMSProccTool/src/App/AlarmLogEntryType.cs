namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Alarm Point Types
    /// </summary>
    public enum AlarmLogEntryType : int
    {
        /// <summary>
        /// SOE_Entry is implicitly 2.
        /// </summary>
        Undefined = 0,
        AlarmEntry,
        SOE_Entry,
        // ScreenLibrary (014): sequence-of-events entries.
        Event = SOE_Entry
    };
}
