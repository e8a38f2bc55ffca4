/*
 * Exposes a native CBodeChannelData record as ChannelData by casting its pointer.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public unsafe class BodeChannelData : ChannelData
    {
        internal BodeChannelData(IDomain domain, CBodeChannelData* data)
            :base (domain, (CChannelData*)data)
        {
        }
    }
}
