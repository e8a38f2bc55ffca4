using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Unused is negative so it stays distinct from None and every real entry kind.
    /// </summary>
    public enum MonitorEntryType { None = 0, Unused = -1, Input = 1, Output = 2, Memory = 3, HoldingRegister = 4, Coil = 5, /* ScreenLibrary (014) names: ports, holding registers, legacy private (memory) and public (output) entries, string inputs */ InputPort = Input, OutputPort = Output, Holding = HoldingRegister, Empty = None, Private = Memory, Public = Output, StringInput = 6 }
}
