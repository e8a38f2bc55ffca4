/*
 * Declares a callback type that receives an alarm log as an untyped object.
 */
namespace Basler.BESTCOMSPro.ccTool.App.AlarmsTask
{
    public delegate void DataAvailableHandler(object alarmLog);
}
