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
        Undefined = NotAssigned,
        // ScreenLibrary (014): assignments from another block's port, constant values (literal,
        // fixed, relay and character values), and XML assignments.
        Output = Port,
        Input = Port,
        Internal = Port,
        Direct = Port,
        PortReference = Port,
        Literal = Constant,
        FixedValue = Constant,
        Relay = Constant,
        Character = Constant,
        XML = 3,
        // ECM2 (011) and DECS-2100 (016): an input assigned from another block's port.
        IO = Port,
        ExternalLogic = Port,
        Blk_i = Port
    };
}
