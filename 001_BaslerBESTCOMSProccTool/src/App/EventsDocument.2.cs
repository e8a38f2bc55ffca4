using System;
using System.Text;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of EventsDocument: the event's header values kept in its CEventDoc, and opening,
    /// importing and saving it. The record file format was the native engine's, which is not in
    /// the repo: opening and importing report false, saving writes the channels as text.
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

        public virtual bool OpenDocument(string filename)
        {
            log.WarnFormat("EventsDocument::OpenDocument({0}): no reader for this record format", filename);
            return false;
        }

        public virtual bool ImportChannelData(string filename)
        {
            log.WarnFormat("EventsDocument::ImportChannelData({0}): no reader for this record format", filename);
            return false;
        }

        /// <summary>Takes the named block as this event's source; its data is read by a ReadEventTask.</summary>
        public virtual bool GetDataForEvent(string blockName, bool waitForData)
        {
            _block = ((Domain)_domain).BlockList.GetBlock(blockName);
            return _block != null;
        }

        public virtual void SaveAs(string filename)
        {
            System.IO.File.WriteAllText(filename, ExportAsText());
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
