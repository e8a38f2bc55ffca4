/*
 * Register kinds Coil, HoldingRegister and InputRegister, with None as 0.
 */
namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public enum Register { None = 0, Coil = 1, HoldingRegister = 2, InputRegister = 3 }
}
