/*
 * Interface pairing retrieval of the next list of AutoTunePoint values with a buffer reset.
 */
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App.AutoTune
{
    internal interface IAutoTuneWorker
    {
        List<AutoTunePoint> GetNextBuffer();
        void ResetBuffers();
    }
}
