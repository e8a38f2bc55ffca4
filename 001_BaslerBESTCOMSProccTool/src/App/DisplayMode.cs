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
        Word32,
        // ScreenLibrary (014) memory view: 8, 16 and 32 bit display.
        Base8 = Byte,
        Base16 = Word16,
        Base32 = Word32
    };
}
