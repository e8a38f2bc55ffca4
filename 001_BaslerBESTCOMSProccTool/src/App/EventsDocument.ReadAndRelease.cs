using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// More of EventsDocument: the checksum of the document's own header values, the end of a
    /// read task, and releasing the document.
    /// </summary>
    public partial class EventsDocument
    {
        /// <summary>The header values of the document: its kind, sample count, scale and rates.</summary>
        protected unsafe Int64 ChecksumOther(CEventDoc* doc)
        {
            Int64 checksum = (int)doc->m_ddbEventType;
            checksum += doc->m_iNumberOfChannels;
            checksum += doc->m_iNumberOfSamples;
            checksum += doc->m_iPreTriggerPoints;
            checksum += doc->m_iActiveScale;
            checksum += doc->m_BlockTriggeredBy;
            return checksum;
        }

        /// <summary>The read task has ended: the block's data is in, listeners are told.</summary>
        private void OnTaskComplete()
        {
            string blockName = _block == null ? null : _block.BlockName;
            if (_task != null)
            {
                _task.OnTaskComplete -= new Jobs.ReadEventCompletedHandler(OnTaskComplete);
            }
            ReadEventTaskCompleted();
            raise_OnDataComplete(this, blockName);
        }

        /// <summary>Frees the document's memory and its channels.</summary>
        internal virtual unsafe void Destroy()
        {
            if (_list != null)
            {
                _list.Dispose();
                _list = null;
            }
            if (_doc != null)
            {
                Engine.NativeHeap.Free(_doc);
                _doc = null;
            }
        }
    }

    /// <summary>More of BodeEventsDocument: reading a plot, releasing it and passing on read progress.</summary>
    public unsafe partial class BodeEventsDocument
    {
        /// <summary>Reads an SSE plot file into the Bode document; false when it holds no channels.</summary>
        public override bool OpenDocument(string filename)
        {
            if (!base.OpenDocument(filename)) return false;
            Engine.EventDocuments.Fill(GetDocument(), _source);
            return true;
        }

        private void ReleaseManagedResources()
        {
            Close();
            ReleaseNativeResources();
        }

        private void ReleaseNativeResources()
        {
            if (_doc != null)
            {
                Engine.NativeHeap.Free(_doc);
                _doc = null;
            }
        }

        /// <summary>SSE data came in: listeners of the document are told, with the block's name.</summary>
        private void NotifyReadProgress(bool allDataRetrieved)
        {
            string blockName = _block == null ? null : _block.BlockName;
            if (allDataRetrieved) raise_OnDataComplete(this, blockName);
            else raise_OnDataProgress(this, blockName, 0, 0);
        }
    }
}
