/*
 * Enumerates the channels of a native CEventDoc, yielding a ChannelData over each element of
 * m_pChannels while the index stays below m_iNumberOfChannels.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public unsafe class ChannelList : LegacyListWrapper<ChannelData>
    {
        private CEventDoc* _eventDoc;

        internal ChannelList(IDomain app, CEventDoc* eventDoc)
            :base (app)
        {
            _eventDoc = eventDoc;
        }

        public override bool MoreEntries(int index)
        {
            return index < _eventDoc->m_iNumberOfChannels;
        }

        public override ChannelData GetEntry(ref int index)
        {
            // Nothing checks index here, so it must stay below m_iNumberOfChannels.
            return new ChannelData(App, &_eventDoc->m_pChannels[index]);
        }

        public int Count()
        {
            return _eventDoc->m_iNumberOfChannels;
        }

        protected override void Dispose(bool explicitDispose)
        {
            try
            {
                // Only the reference is dropped; the native document is not freed here.
                _eventDoc = null;
            }
            finally
            {
                base.Dispose(explicitDispose);
            }
        }
    }
}
