/*
 * Declares a parameterless, void callback type signalling that a port-reading task completed.
 */
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.ccTool.Shell;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    #region Delegates for the ReadPortsJob
    public delegate void ReadPortTaskCompletedHandler();
    #endregion Delegates for the ReadPortsJob
}
