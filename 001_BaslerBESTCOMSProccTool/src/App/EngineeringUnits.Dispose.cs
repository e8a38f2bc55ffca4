/*
 * Frees the unit data with FreeHGlobal only when this object allocated it; disposing managed state
 * takes the same path.
 */
using System;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of EngineeringUnits: releasing the units it made itself.</summary>
    public partial class EngineeringUnits
    {
        private unsafe void DisposeManaged()
        {
            DisposeUnmanaged();
        }

        private unsafe void DisposeUnmanaged()
        {
            if (_createdLocally && pInner != null)
            {
                Marshal.FreeHGlobal((IntPtr)pInner);
            }
            // Cleared in both cases, so a repeated call frees nothing twice.
            pInner = null;
        }
    }
}
