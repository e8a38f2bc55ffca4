using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of BlockFactory: the wrapper class of a block follows its name (the special
    /// blocks named at the top of BlockFactory), every other block is a plain Block.
    /// </summary>
    public sealed partial class BlockFactory
    {
        internal unsafe IBlock CreateBlock(CProgramBlock* block, ConfigType config)
        {
            NativeBlock model = NativeHeap.Get<NativeBlock>(block);
            if (model == null) return null;
            string name = model.Name;
            if (name == SSE_BLOCK || name == AUTO_TUNE_BLOCK || name == RTM_BLOCK)
                // Kept with the special blocks: one SSE, AutoTune or RTM block (and its task) per engine block, not one per lookup.
                lock (_specialBlocks)
                {
                    foreach (IBlock special in _specialBlocks)
                        if (((Block)special).WrappedBlock == block) return special;
                    IBlock kept = name == SSE_BLOCK ? (IBlock)new SseBlock(block, _domain, config) : name == RTM_BLOCK ? (IBlock)new RTMBlock(block, _domain, config) : new AutoTuneBlock(block, _domain, config);
                    _specialBlocks.Add(kept);
                    return kept;
                }
            if (name == EVNT_BLOCK) return new EventRecordBlock(block, _domain, config);
            if (name == DL_BLOCK) return new DataLogBlock(block, _domain, config);
            return new Block(block, _domain, config);
        }
    }
}
