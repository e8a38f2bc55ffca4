namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Attention States
    /// </summary>
    public enum AttentionState
    {
        /// <summary>
        /// States follow implicitly from 0 to 3 in declaration order.
        /// </summary>
        NotInitialized = 0,
        BufferErased,
        ValidData,
        PlotFinished,
    };
}
