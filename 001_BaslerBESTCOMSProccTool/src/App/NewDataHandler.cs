/*
 * Declares a parameterless, void callback type for signalling new data.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public delegate void NewDataHandler();
}
