/*
 * Declares the SSE data callback, with its flag marshalled as one byte, and the SSE task states,
 * where UNKNOWN is 0.
 */
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.App
{
    #region Delegates for SSE

    public delegate void SseDataAvailableHandler([MarshalAs(UnmanagedType.U1)] bool allDataRetrieved);

    #endregion

    public enum SseTaskState
    {
        UNKNOWN = 0,
        POLL = 1,
        GET_DATA = 2
    }
}
