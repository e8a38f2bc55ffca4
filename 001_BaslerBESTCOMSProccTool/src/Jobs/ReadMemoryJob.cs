/*
 * Declares a memory-read completion callback that receives a sequence of AddressEntity items.
 */
using System.Collections.Generic;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    public delegate void ReadMemoryCompletedHandler(IEnumerable<AddressEntity> addressList);

}
