namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Different states of connection to the relay.
    /// </summary>
    public enum DeviceState
    {
        /// <summary>
        /// Values rise with connection progress from NotConnected at 0 to Boot at 7.
        /// </summary>
        Boot = 7,
        ExecutingApplication = 6,
        ExecutingBlocks = 5,
        Initialized = 4,
        Resolved = 3,
        Unresolved = 2,
        Unknown = 1,
        NotConnected = 0,
        // The same states under the names the jobs use: offline is not connected, and the online
        // and running ranges are the two executing states.
        Offline = NotConnected,
        Online = ExecutingBlocks,
        LowLevelAccess = ExecutingApplication,
        OnlinePassword = ExecutingBlocks,
        OnlineNoPassword = ExecutingApplication,
        Run = ExecutingBlocks,
        TestMode = ExecutingApplication
    };
}
