/*
 * Identifies a port by its owning block, port number and port type, and exposes the port's
 * IBlockIO point.
 */
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public interface IPort
    {
        IBlock Block { get; }
        string BlockName { get; }
        int BlockVersion { get; }
        int BlockNumber { get; }
        int PortNumber { get; }
        PortType PortType { get; }
        string ToString();

        IBlockIO IOPoint { get; }
    }
}
