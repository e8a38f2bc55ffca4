/*
 * Contract for a view over the block list that looks blocks up by number or name, toggles a
 * block's execution strategy per config, and closes.
 */
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public interface IMainlineViewUtils
    {
        BlockList BlockList { get; }
        void Close();
        void ToggleExecutionStrategy(ConfigType config, string blockName);
        IBlock GetBlock(int blockNumber);
        IBlock GetBlock(string blockName);
    }
}
