/*
 * Declares a register-read completion callback that receives a sequence of RegisterEntity items.
 */
using System.Collections.Generic;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.ccTool.Shell;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public delegate void ReadRegisterCompletedHandler(IEnumerable<RegisterEntity> registerList);
}
