using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of Attentions: releasing its list and open event documents.</summary>
    public partial class Attentions
    {
        private void Cleanup()
        {
            if (_list != null)
            {
                _list.Dispose();
                _list = null;
            }
            if (_docList != null)
            {
                _docList.Clear();
            }
        }
    }

    /// <summary>The rest of AttentionInfo: the block it belongs to and the text of its states.</summary>
    public partial class AttentionInfo
    {
        public string BlockName
        {
            get
            {
                IBlock block = ((Domain)_domain).BlockList.GetBlock(BlockNumber);
                return block == null ? string.Empty : block.BlockName;
            }
        }

        public string GetStatusDescription(AttentionState state)
        {
            switch (state)
            {
                case AttentionState.NotInitialized: return "Not Initialized";
                case AttentionState.BufferErased: return "Buffer Erased";
                case AttentionState.ValidData: return "Valid Data";
                case AttentionState.PlotFinished: return "Plot Finished";
                default: return state.ToString();
            }
        }
    }
}
