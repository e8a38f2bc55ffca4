/*
 * Serves as the entry point for a domain's attention data. It creates AttentionList snapshots on
 * demand and asks the native document to refresh attentions from the device while holding a lock
 * on this object. It also chooses an events document type from a block's native attention type. No
 * list is cached: List and GetEntry each build a fresh snapshot from the current block list.
 * Dispose calls Cleanup on both the disposing and the finalizing path.
 */
using System;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class Attentions : IDisposable
    {
        private static Basler.TracerX.Logger log = TracerX.Logger.GetLogger("ccTool.App.Attentions");
        private IDomain _domain;
        private AttentionList _list;
        private Dictionary<string, IEventsDocument> _docList;

        internal Attentions(IDomain domain)
        {
            _domain = domain;
            _list = null;
            _docList = new Dictionary<string, IEventsDocument>();
        }

        internal AttentionInfo GetEntry(string blockName)
        {
            AttentionInfo info = null;
            // Builds a fresh snapshot and disposes it before returning. Disposing the list does
            // not touch the AttentionInfo it returns, which still points at the block's native
            // record.
            AttentionList list = new AttentionList(_domain);
            
			if (list != null)
            {
                info = list.GetEntry(blockName);
                list.Dispose();
            }

            return info;
        }

        unsafe public void RefreshAttentions()
        {
            // Locking on this serializes refreshes with any other code that locks the same
            // instance. The finally block releases the lock even if the native call throws.
            System.Threading.Monitor.Enter(this);

            try
            {
                _domain.GetDocument()->UpdateAttentionsFromDevice();
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        #region Properties

        public AttentionList List
        {
            // Each read builds a new snapshot, so two reads give two separate lists, and each one
            // should be disposed by the caller.
            get { return new AttentionList(_domain); }
        }

        #endregion

        #region Methods

        unsafe public IEventsDocument GetDocument(string blockName)
        {
            EventType eType;
            Block block;
            IEventsDocument doc = null;

            block = (Block)((Domain)_domain).BlockList.GetBlock(blockName);
            // An unknown block name leaves doc null.
            if (block != null)
            {
                eType = (EventType)block.WrappedBlock->m_usAttentionType;
                // Attention types other than the three listed also leave doc null. A null result
                // can therefore mean either no such block or an unsupported type. DataLogger and
                // EventRecorder share the plain EventsDocument, while SSEBlockEvent gets a Bode
                // document bound to the block.
                switch (eType)
                {
                    case EventType.DataLogger:
                    case EventType.EventRecorder:
                        doc = new EventsDocument(_domain, eType);
                        break;
                    case EventType.SSEBlockEvent:
                        doc = new BodeEventsDocument(_domain, EventType.SSEBlockEvent, block);
                        break;
                }
            }

            return doc;
        }

        #endregion

        #region IDisposable

        /// <summary>
        /// Foundation Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing; false if finalizing.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Dispose managed and native resources
                Cleanup();
            }
            else
            {
                // Free native resources.
                Cleanup();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
