namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Icons corresponding to items in the Loader, sychronized with
    /// index of icon in array.
    /// </summary>
    public enum LoaderAction
    {
        /// <summary>
        /// Values are not in declaration order. The numeric value, from 0 through 9 and then 20, is
        /// what is read from the document, so renumbering breaks that mapping.
        /// </summary>
        UploadTableOfTables = 1,
        Complete = 20,
        ValidatingController = 9,
        CreatingInitialWindows = 8,
        ReadBlockDescriptions = 7,
        ReadBlockDiagramInfo = 6,
        ReadFlashConfiguration = 5,
        ReadRAMConfiguration = 4,
        UploadAlarmDefinitions = 3,
        UploadBlockDefinitions = 2,
        Connecting = 0,
        // The names the load dialog (002) shows the steps by: each is the step it points its
        // arrow at (LoadDiagramInfo only checks the diagram).
        LoadAddressTable = UploadTableOfTables,
        LoadingBlocksTable = UploadBlockDefinitions,
        LoadingBlockdefinitions = ReadRAMConfiguration,
        LoadingBlockAlarms = UploadAlarmDefinitions,
        LoadingRamSetting = ReadFlashConfiguration,
        LoadFlash = ReadBlockDiagramInfo,
        LoadDiagramInfo = ReadBlockDescriptions,
        Validating = ValidatingController,
    }

    /// <summary>
    /// All load states
    /// </summary>
    public enum LoaderState
    {
        /// <summary>
        /// Values are explicit and unordered. Code comparing by number must use the values, not the
        /// declaration order.
        /// </summary>
        Boot = 1,
        Success = 4,
        InProgress = 0,
        Cancelled = 3,
        Error = 2,
        // The names the load dialog (002) reads the result by.
        Loaded = Success,
        FailedLoaded = Error,
        Canceled = Cancelled,
        NotLoaded = InProgress,
        NotConfigured = Boot
    }
}
