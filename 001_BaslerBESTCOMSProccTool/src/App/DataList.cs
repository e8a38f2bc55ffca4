/*
 * Lists the float samples of one native channel by reading m_fData through a raw CChannelData
 * pointer, with m_iNumberOfSamples as the count.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public unsafe class DataList : LegacyListWrapper<float>
    {
        private CChannelData* _channelData;

        internal DataList(IDomain app, CChannelData* channelData)
            :base (app)
        {
            _channelData = channelData;
        }

        /// <summary>
        /// There is no bounds check, so index must stay below the channel's sample count.
        /// </summary>
        /// <summary>The number of samples.</summary>
        public int Count()
        {
            return _channelData->m_iNumberOfSamples;
        }

        public override bool MoreEntries(int index)
        {
            // Iteration ends once index reaches m_iNumberOfSamples, so a channel with zero samples
            // yields nothing.
            return index < _channelData->m_iNumberOfSamples;
        }

        public override float GetEntry(ref int index)
        {
            return _channelData->m_fData[index];
        }

        protected override void Dispose(bool explicitDispose)
        {
            try
            {
                // Only the pointer is dropped; the native channel data is not freed here.
                _channelData = null;
            }
            finally
            {
                base.Dispose(explicitDispose);
            }
        }
    }
}
