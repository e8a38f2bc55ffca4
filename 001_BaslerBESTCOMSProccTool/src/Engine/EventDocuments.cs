using System;
using System.Collections.Generic;
using System.Linq;
using Basler.BESTCOMSPro.Communications;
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

        /// <summary>
        /// A data logger's record read from the device: whole samples, each the Unix time it was taken (4 bytes)
        /// and a Single per channel, as the data logs of DataLoggers keep their samples. The channels are the
        /// logger's first NSIGNALS data inputs, named by the outputs they are linked to; the first sample's time
        /// starts the record, and the logger's rate (seconds) parts the samples.
        /// </summary>
        internal static void Fill(CEventDoc* doc, App.DataLogBlock logger, DeviceReadData record)
        {
            int count = logger.ChannelCount, size = 4 + 4 * count, samples = count > 0 ? record.Count / size : 0;
            CChannelData* data = (CChannelData*)Module1.@new((uint)(Math.Max(1, count) * sizeof(CChannelData)));
            for (int i = 0; i < count; i++)
            {
                App.IBlockIO input = logger.GetChannel(i + 1);
                App.Assignment link = input.get_Assignment(ConfigType.RAM);
                float[] values = Enumerable.Range(0, samples).Select(s => record.ReadSingle(s * size + 4 + 4 * i)).ToArray();
                FillChannel(&data[i], input.Name, link == null ? null : link.BlockName, link == null ? null : link.PortName,
                    values.DefaultIfEmpty().Min(), values.DefaultIfEmpty().Max(), values);
            }
            doc->m_pChannels = data;
            doc->m_iNumberOfChannels = count;
            doc->m_iNumberOfSamples = samples;
            doc->m_iPreTriggerPoints = 0;
            if (samples > 0) doc->m_eventTime.m_dt = DateTimeUtils.ToCSharpTime(record.ReadUInt32(0)).ToOADate();
            doc->m_iActiveScale = (int)logger.SampleRate.TotalSeconds;
        }

        /// <summary>
        /// An SSE's frequency response read from the device: whole steps, each a Single per output of the block after its
        /// done and excitation signal outputs (SSE_LogicBlockKeys DONE, EXC_SIG), that is the frequency, then each amplitude
        /// and phase; the channels are named by those outputs.
        /// </summary>
        internal static void Fill(CBodeEventDoc* doc, App.Block sse, DeviceReadData record)
        {
            string[] names = sse.get_OutputList(ConfigType.RAM, true).Select(output => output.Name).Skip(2).ToArray();
            int count = names.Length, size = 4 * count, steps = count > 0 ? record.Count / size : 0;
            CBodeChannelData* data = (CBodeChannelData*)Module1.@new((uint)(Math.Max(1, count) * sizeof(CBodeChannelData)));
            for (int i = 0; i < count; i++)
            {
                float[] values = Enumerable.Range(0, steps).Select(s => record.ReadSingle(s * size + 4 * i)).ToArray();
                FillChannel(&data[i].channel, names[i], sse.BlockName, names[i], values.DefaultIfEmpty().Min(), values.DefaultIfEmpty().Max(), values);
            }
            doc->m_pChannels = data;
            doc->m_iNumberOfChannels = count;
            doc->m_iNumberOfSamples = steps;
        }

        private static void FillChannel(CChannelData* channel, DL.IEventChannel source)
        {
            FillChannel(channel, source.ChannelName, source.AssignedBlockName, source.AssignedOutputName, source.MinValue, source.MaxValue, source.ChannelData.ToArray());
        }

        private static void FillChannel(CChannelData* channel, string name, string blockName, string outputName, float min, float max, float[] samples)
        {
            Copy(name, channel->m_name);
            Copy(blockName, channel->m_blockName);
            Copy(outputName, channel->m_outputName);
            *(float*)((byte*)channel + 0x2c) = min;
            *(float*)((byte*)channel + 0x30) = max;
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
