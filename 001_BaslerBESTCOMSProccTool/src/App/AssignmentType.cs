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
        Zero = NotAssigned,
        // The names the main library (002) uses: an output of a block, a constant, or nothing.
        BlockIO = Port,
        BLOCK_IO = Port,
        BlockOutput = Port,
        Block = Port,
        OUTPUT = Port,
        Setting = Port,
        Assignment = Port,
        Value = Constant,
        None = NotAssigned,
        Undefined = NotAssigned
    };
}
