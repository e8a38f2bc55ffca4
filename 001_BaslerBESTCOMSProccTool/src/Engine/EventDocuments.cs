using System;
using System.Collections.Generic;
using System.Linq;
using Basler.BESTCOMSPro.Utilities;
using DL = Basler.BESTCOMSPro.DataLoggers;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// Event records (data logger, event recorder, SSE) are read and written by the event
    /// documents of DataLoggers (012); their header and channels are put into the CEventDoc the
    /// wrappers read.
    /// </summary>
    internal static unsafe class EventDocuments
    {
        /// <summary>
        /// Reads a record file as the program opens one (DocumentFactory picks the document class
        /// by kind); null when it can't be read or holds no channels.
        /// </summary>
        internal static DL.IEventDocument Open(string fileName, EventType type)
        {
            DL.IEventDocument source;
            try
            {
                source = DL.DocumentFactory.OpenDocument(fileName, (DL.IEventDocument.EventDataType)(int)type);
            }
            catch (Exception e)
            {
                Utils.AddExceptionToEventsLog(e, false);
                return null;
            }
            if (source.Channels == null || !source.Channels.Any())
            {
                source.Dispose();
                return null;
            }
            return source;
        }

        /// <summary>
        /// Puts the record's header and channels into the document: sample count, pre-trigger
        /// samples, start time, the sample interval (seconds for a data logger, milliseconds
        /// otherwise) and each channel's name, source, range and samples.
        /// </summary>
        internal static void Fill(CEventDoc* doc, DL.IEventDocument source, EventType type)
        {
            List<DL.IEventChannel> channels = source.Channels.ToList();
            CChannelData* data = (CChannelData*)Module1.@new((uint)(Math.Max(1, channels.Count) * sizeof(CChannelData)));
            for (int i = 0; i < channels.Count; i++)
            {
                FillChannel(&data[i], channels[i]);
            }
            doc->m_pChannels = data;
            doc->m_iNumberOfChannels = channels.Count;
            doc->m_iNumberOfSamples = source.SampleCount;
            doc->m_iPreTriggerPoints = source.PreTriggerSamples;
            doc->m_eventTime.m_dt = source.StartTime.ToOADate();
            // A frequency response (SSE) has no sample rate.
            if (type != EventType.SSEBlockEvent)
                doc->m_iActiveScale = (int)(type == EventType.DataLogger ? source.SampleRate.TotalSeconds : source.SampleRate.TotalMilliseconds);
        }

        /// <summary>The same for an SSE (Bode) document: its channels, sample counts and start time.</summary>
        internal static void Fill(CBodeEventDoc* doc, DL.IEventDocument source)
        {
            List<DL.IEventChannel> channels = source.Channels.ToList();
            CBodeChannelData* data = (CBodeChannelData*)Module1.@new((uint)(Math.Max(1, channels.Count) * sizeof(CBodeChannelData)));
            for (int i = 0; i < channels.Count; i++)
            {
                FillChannel(&data[i].channel, channels[i]);
            }
            doc->m_pChannels = data;
            doc->m_iNumberOfChannels = channels.Count;
            doc->m_iNumberOfSamples = source.SampleCount;
            doc->m_iPreSamples = source.PreTriggerSamples;
            doc->m_eventTime.m_dt = source.StartTime.ToOADate();
        }

        private static void FillChannel(CChannelData* channel, DL.IEventChannel source)
        {
            Copy(source.ChannelName, channel->m_name);
            Copy(source.AssignedBlockName, channel->m_blockName);
            Copy(source.AssignedOutputName, channel->m_outputName);
            *(float*)((byte*)channel + 0x2c) = source.MinValue;
            *(float*)((byte*)channel + 0x30) = source.MaxValue;
            float[] samples = source.ChannelData.ToArray();
            channel->m_fData = (float*)Module1.@new((uint)(Math.Max(1, samples.Length) * sizeof(float)));
            for (int s = 0; s < samples.Length; s++) channel->m_fData[s] = samples[s];
            channel->m_iNumberOfSamples = samples.Length;
        }

        private static void Copy(string text, char* target)
        {
            int i = 0;
            for (; text != null && i < text.Length && i < 63; i++) target[i] = text[i];
            target[i] = '\0';
        }
    }
}
