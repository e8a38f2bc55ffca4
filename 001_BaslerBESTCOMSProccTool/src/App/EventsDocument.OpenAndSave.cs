using System;
using System.Text;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of EventsDocument: the event's header values kept in its CEventDoc, and opening,
    /// importing and saving it through the event documents of DataLoggers.
    /// </summary>
    public partial class EventsDocument
    {
        public virtual unsafe DateTime EventTime { get { return GetDocument()->m_eventTime.ToDateTime(); } }

        public virtual unsafe DateTime EventEndTime
        {
            get { return EventTime.AddTicks(SampleRate.Ticks * Math.Max(0, SampleCount - 1)); }
        }

        public virtual string EventBlock { get { return _block == null ? string.Empty : _block.BlockName; } }

        public virtual string ControllerID { get { return GetControllerID().ToString(); } }

        public virtual string DataProperties
        {
            get { return string.Format("{0}: {1} samples, {2} channels", _eventType, SampleCount, GetChannelCount()); }
        }

        /// <summary>The record file's document (DataLoggers) this document was read from.</summary>
        private protected Basler.BESTCOMSPro.DataLoggers.IEventDocument _source;

        /// <summary>Reads a record file; false when it holds no channels.</summary>
        public virtual unsafe bool OpenDocument(string filename)
        {
            Basler.BESTCOMSPro.DataLoggers.IEventDocument source = Engine.EventDocuments.Open(filename, _eventType);
            if (source == null) return false;
            Engine.EventDocuments.Fill(GetDocument(), source, _eventType);
            _source = source;
            _fileName = filename;
            return true;
        }

        /// <summary>Channel data exported as text (.txt) is read like a record file.</summary>
        public virtual bool ImportChannelData(string filename)
        {
            return OpenDocument(filename);
        }

        /// <summary>Takes the named block as this event's source and reads its data with a ReadEventTask (waitForData: on this thread).</summary>
        public virtual unsafe bool GetDataForEvent(string blockName, bool waitForData)
        {
            _block = ((Domain)_domain).BlockList.GetBlock(blockName);
            if (_block == null) return false;
            _task = new Jobs.ReadEventTask(_domain, ((Block)_block).WrappedBlock->pAttnBlk);
            _task.OnTaskComplete += new Jobs.ReadEventCompletedHandler(OnTaskComplete);
            _task.OnTaskProgress += new Jobs.ReadEventProgressHandler(OnTaskProgress);
            _task.Run(!waitForData);
            return true;
        }

        /// <summary>
        /// Saves the record it was read from under the new name (as text for .txt); a document
        /// not read from a file is written as text.
        /// </summary>
        public virtual void SaveAs(string filename)
        {
            if (_source != null) _source.SaveDocument(filename);
            else System.IO.File.WriteAllText(filename, ExportAsText());
            _fileName = filename;
        }

        /// <summary>One line per channel: its name, then its samples separated by tabs.</summary>
        public virtual string ExportAsText()
        {
            StringBuilder text = new StringBuilder();
            foreach (ChannelData channel in DataChannels)
            {
                text.Append(channel.Name);
                foreach (float value in channel.Data)
                {
                    text.Append('\t').Append(value.ToString(System.Globalization.CultureInfo.InvariantCulture));
                }
                text.AppendLine();
            }
            return text.ToString();
        }
    }
}
