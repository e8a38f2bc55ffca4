/*
 * Extends IBlock with a logging block's channel and sample counts, record size, timing and run
 * state, reaching each channel by number as an IBlockIO; its booleans are marshalled as one-byte
 * values.
 */
using System;
using System.Runtime.InteropServices;
using System.Drawing;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public interface ILoggerBlock : IBlock
    {
        int ChannelCount { get; set; }
        int MaxChannelCount { get; }
        /// <summary>
        /// Only the raw integer rate is settable; SampleRate is read-only.
        /// </summary>
        int RawSampleRate { get; set; }
        TimeSpan SampleRate { get; }
        TimeSpan TickInterval { get; }
        int RecordSize { get; }
        int SampleCount { get; set; }
        bool HideWhenRunning { [return: MarshalAs(UnmanagedType.U1)] get; }
        LoggerType LoggerBlockType { get; }
        void AssignBlock([MarshalAs(UnmanagedType.U1)]bool assigned);
        IBlockIO GetChannel(int channelNumber);
        [return: MarshalAs(UnmanagedType.U1)]
        bool IsRunning();
        System.Drawing.Color Color { get; }

    }
}
