/*
 * Declares a callback type carrying a sender and a status message string.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void SetStatusTextHandler(object sender, string message);
}
