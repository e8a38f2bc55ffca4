using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Port Display Mode Types
    /// </summary>
    public enum DisplayMode : int
    {
        /// <summary>
        /// Byte is 0, Word16 is 1 and Word32 is 2.
        /// </summary>
        Byte,
        Word16,
        Word32
    };
}
