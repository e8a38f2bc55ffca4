/*
 * Declares an RTM callback type that receives a list of RTMChannel objects.
 */
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App.RTM
{
    public delegate void DataAvailableHandler(List<RTMChannel> channels);
}
