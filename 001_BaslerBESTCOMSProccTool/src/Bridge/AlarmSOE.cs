/*
 * Internal selector with two values, Alarm as 0, the default, and SOE as 1.
 */
using Basler.BESTCOMSPro.ccTool.Shell;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.ccTool.App.RTM;
using Basler.BESTCOMSPro.ccTool.Jobs;
using Basler.BESTCOMSPro.ccTool.App.AlarmsTask;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.Bridge
{
    internal enum AlarmSOE { Alarm = 0, SOE = 1 };
}
