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
        TestMode = ExecutingApplication,
        // The names the plug-ins (002, 011, 014, 016) use: not connected, running its
        // application, idle with its blocks, settings not yet resolved, resolved, or in boot.
        Disconnected = NotConnected,
        Error_Cannot_Connect = NotConnected,
        Error_Not_Connected = NotConnected,
        Connected = ExecutingApplication,
        Application = ExecutingApplication,
        UserMode = ExecutingApplication,
        Streaming = ExecutingApplication,
        CommunicatingRunning = ExecutingApplication,
        CollectingData = ExecutingApplication,
        EnabledRead = ExecutingApplication,
        EnabledTesting = ExecutingApplication,
        OperationalIdle = ExecutingBlocks,
        Online_File = ExecutingBlocks,
        CommunicatingPaused = ExecutingBlocks,
        DisabledRead = ExecutingBlocks,
        DataCollectionComplete = ExecutingBlocks,
        ProgramIdle = ExecutingApplication,
        DirtySettings = Unresolved,
        ConfigurationDifferent = Unresolved,
        UserResolve = Unresolved,
        SystemResolve = Resolved,
        Calibration = Unknown,
        Updating = Boot,
        Shutdown = Boot,
        // Online modes in which the main library (002) lets the block list be edited; it
        // compares them by name, so they keep numbers of their own.
        stopped = 8,
        warning = 9,
        paused = 10,
        // ScreenLibrary (014) monitor view: the live states in which RAM values are shown current.
        eState_Monitor = ExecutingApplication,
        eState_Stateless = ExecutingBlocks
    };
}
