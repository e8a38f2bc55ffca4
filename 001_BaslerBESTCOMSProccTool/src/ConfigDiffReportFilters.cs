using System;
namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Flags used to filter different properties from Config Difference Reports.
    /// </summary>
    [FlagsAttribute]
    public enum ConfigDiffReportFilters : int
    {
        /// <summary>
        /// Each member is a distinct bit, so filters combine with bitwise OR. For example, Diagram
        /// | Assignments is 0x3.
        /// </summary>
        UserDescr = 0x10,
        ExecutionStrategy = 0x8,
        EngrUnits = 0x4,
        Diagram = 0x2,
        Assignments = 0x1,
        /// <summary>
        /// All sets 16 bits, covering every defined flag and leaving room for more up to 0x8000.
        /// </summary>
        All = 0xFFFF,
        // ScreenLibrary (014) names.
        Diagrams = Diagram,
        UserDescription = UserDescr
    }
}
