namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Port Assignment Types
    /// </summary>
    public enum AssignmentType : int
    {
        /// <summary>
        /// Port is 1 and Constant is 2.
        /// </summary>
        NotAssigned = 0,
        Port,
        Constant,
        Unassigned = NotAssigned,
        Zero = NotAssigned
    };
}
