using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of Monitor: a monitor layout read from a file. The layout file format was the
    /// native engine's, which is not in the repo: the layout starts empty and takes the entries
    /// the monitor view adds.
    /// </summary>
    public partial class Monitor
    {
        private unsafe void Import(string filename)
        {
            pMonitor = Engine.NativeHeap.New<CViewLayout>(new List<MonitorEntry>());
            SetTitle(filename);
        }
    }
}
