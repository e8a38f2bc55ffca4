namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Autotune Modes
    /// </summary>
    public enum AutoTuneMode : int
    {
        /// <summary>
        /// The modes after Inactive are implicitly 1 to 3.
        /// </summary>
        Inactive = 0,
        PIMode,
        PMode,
        StepResponse
    };
}
