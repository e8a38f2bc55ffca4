using System;
using System.Linq;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of BlockList: lookups by name and the CBlockList helpers, done on the blocks of
    /// the engine's settings document.
    /// </summary>
    public partial class BlockList
    {
        public unsafe IBlock FindBlock(string blockName)
        {
            NativeBlock block = NativeHeap.Get<NativeDoc>(pInner).FindBlock(blockName);
            return block == null ? null : FindBlock(block.Number);
        }

        public unsafe IBlock FindBlock(string blockName, int version)
        {
            NativeBlock block = NativeHeap.Get<NativeDoc>(pInner).FindBlock(blockName);
            return block == null ? null : FindBlock(block.Number, version);
        }

        private static unsafe int CProgramBlock_GetAssigned(CProgramBlock* block, ConfigurationTypeLegacy config)
        {
            return Block.CProgramBlock_GetAssigned(block, config);
        }

        private static unsafe NativeDoc Doc(CBlockList* list) { return NativeHeap.Get<NativeDoc>(list); }

        private static unsafe CProgramBlock* CBlockList_GetBlockByIndex(CBlockList* list, int index)
        {
            NativeDoc doc = Doc(list);
            return (index >= 0 && index < doc.Blocks.Count) ? doc.Blocks[index].Ptr : null;
        }

        private static unsafe CProgramBlock* CBlockList_GetBlock(CBlockList* list, ushort blockNumber, int unused)
        {
            NativeBlock block = Doc(list).FindBlock((short)blockNumber);
            return block == null ? null : block.Ptr;
        }

        private static unsafe int CBlockList_RemoveBlock(CBlockList* list, CProgramBlock* block)
        {
            return Doc(list).RemoveBlock(NativeHeap.Get<NativeBlock>(block)) ? 1 : 0;
        }

        private static unsafe void CObList_RemoveAll(CObList* list)
        {
            NativeDoc doc = NativeHeap.Get<NativeDoc>((byte*)list - 4);
            doc.Blocks.Clear();
            doc.UpdateCount();
        }

        private static unsafe void CBlockList_DeleteAllBlocks(CBlockList* list, int unused)
        {
            Doc(list).SetBlocks(new NativeBlock[0]);
        }

        /// <summary>
        /// Numbers the blocks of the configuration that have a strategy in their execution order, without gaps (as the
        /// Device model's UpdateStrategyTableIndexes does); a block with no place yet (a new one) comes last.
        /// </summary>
        private static unsafe void CBlockList_UpdateBlockTableIndexes(CBlockList* list, ConfigurationTypeLegacy config)
        {
            int index = 0;
            foreach (NativeBlock block in Doc(list).Blocks.OrderBy(b => (uint)b.State((ConfigType)(int)config).ExecutionIndex))
            {
                BlockState state = block.State((ConfigType)(int)config);
                state.ExecutionIndex = state.ExecutionStrategy != 0 ? index++ : -1;
            }
        }
    }
}
