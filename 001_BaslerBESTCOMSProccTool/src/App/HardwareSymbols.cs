namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Holds no members; the private constructor prevents any instance from being created.
    /// </summary>
    public sealed partial class HardwareSymbols
    {
        #region private methods
        //==============================================================================================
        // Prevents instantiation
        //==============================================================================================
        private HardwareSymbols()
        {
        }
        #endregion private methods
    }
}
