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
        internal static LoggerType LoggerTypeOf(EventType type)
        {
            switch (type)
            {
                case EventType.DataLogger: return LoggerType.DataLogger;
                case EventType.EventRecorder: return LoggerType.EventRecorder;
                case EventType.SSEBlockEvent: return LoggerType.SSE;
                default: return LoggerType.NA;
            }
        }

        /// <summary>Reads a record file; null when it holds no channels.</summary>
        internal static DL.IEventDocument Open(string fileName, EventType type)
        {
            DL.EventDocument source = new DL.EventDocument();
            source.OpenDocument(fileName, LoggerTypeOf(type));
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
                CChannelData* channel = &data[i];
                Copy(channels[i].ChannelName, channel->m_name);
                Copy(channels[i].AssignedBlockName, channel->m_blockName);
                Copy(channels[i].AssignedOutputName, channel->m_outputName);
                *(float*)((byte*)channel + 0x2c) = channels[i].MinValue;
                *(float*)((byte*)channel + 0x30) = channels[i].MaxValue;
                float[] samples = channels[i].ChannelData.ToArray();
                channel->m_fData = (float*)Module1.@new((uint)(Math.Max(1, samples.Length) * sizeof(float)));
                for (int s = 0; s < samples.Length; s++) channel->m_fData[s] = samples[s];
                channel->m_iNumberOfSamples = samples.Length;
            }
            doc->m_pChannels = data;
            doc->m_iNumberOfChannels = channels.Count;
            doc->m_iNumberOfSamples = source.SampleCount;
            doc->m_iPreTriggerPoints = source.PreTriggerSamples;
            doc->m_eventTime.m_dt = source.StartTime.ToOADate();
            doc->m_iActiveScale = (int)(type == EventType.DataLogger ? source.SampleRate.TotalSeconds : source.SampleRate.TotalMilliseconds);
        }

        private static void Copy(string text, char* target)
        {
            int i = 0;
            for (; text != null && i < text.Length && i < 63; i++) target[i] = text[i];
            target[i] = '\0';
        }
    }
}
