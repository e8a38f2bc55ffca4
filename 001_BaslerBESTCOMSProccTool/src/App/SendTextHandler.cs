/*
 * Declares a void callback type that takes a single text message.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void SendTextHandler(string message);
}
