using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.ccTool.Shell;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    /// <summary>
    /// Raised when an event read finishes.
    /// </summary>
    public delegate void ReadEventCompletedHandler();

    /// <summary>
    /// Provides notification of how many bytes have been read and how many remain in the JobBuffer (usually notification is per FIFO).
    /// </summary>
    public delegate void ReadEventProgressHandler(int bytesRead, int bytesToRead);
}
