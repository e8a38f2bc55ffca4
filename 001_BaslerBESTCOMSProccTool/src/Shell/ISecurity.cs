/*
 * Exposes a settable byte security level and a read-only integer controller ID.
 */
namespace Basler.BESTCOMSPro.ccTool.Shell
{
    public interface ISecurity
    {
        byte SecurityLevel { get; set; }
        int ControllerID {get;}
    }
}
