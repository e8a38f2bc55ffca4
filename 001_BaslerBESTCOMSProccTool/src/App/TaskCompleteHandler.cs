/*
 * Parameterless completion callback, unlike Events.TaskCompletedHandler, which passes a task ID.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void TaskCompleteHandler();   
}
