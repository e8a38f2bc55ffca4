/*
 * Declares an SSE data callback whose flag is marshalled as a one-byte boolean.
 */
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App.SSE
{
    public delegate void DataAvailableHandler([MarshalAs(UnmanagedType.U1)]bool allDataAvailable);
}
