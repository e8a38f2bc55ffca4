namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Port Assignment Types for fixed values
    /// </summary>
    internal enum FixedAssignmentTypes : int
    {
        /// <summary>
        /// LogicFalse is 1 and Zero is 2.
        /// </summary>
        LogicTrue = 0,
        LogicFalse,
        Zero
    };

}
