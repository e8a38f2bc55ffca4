/*
 * Enumerates the channels of a native CBodeEventDoc. It yields a BodeChannelData over each element
 * of m_pChannels while the index stays below m_iNumberOfChannels.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public unsafe class BodeChannelList : LegacyListWrapper<BodeChannelData>
    {
        private CBodeEventDoc* _eventDoc;

        internal BodeChannelList(IDomain app, CBodeEventDoc* eventDoc)
            :base (app)
        {
            _eventDoc = eventDoc;
        }

        public override bool MoreEntries(int index)
        {
            return index < _eventDoc->m_iNumberOfChannels;
        }

        public override BodeChannelData GetEntry(ref int index)
        {
            // Passes the address of element index inside the native m_pChannels array; nothing
            // here checks index against m_iNumberOfChannels.
            return new BodeChannelData(App, &_eventDoc->m_pChannels[index]);
        }

        public int Count()
        {
            return _eventDoc->m_iNumberOfChannels;
        }

        protected override void Dispose(bool explicitDispose)
        {
            try
            {
                // Only the pointer is dropped; the native document itself is not freed here.
                _eventDoc = null;
            }
            finally
            {
                base.Dispose(explicitDispose);
            }
        }
    }
}
