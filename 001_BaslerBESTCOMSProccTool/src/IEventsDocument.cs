using System;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Each nonzero value packs two ASCII characters into 16 bits, high byte first. For example,
    /// 'D' is 0x44 and 'L' is 0x4C, giving 0x444C. UndefinedEvent at 0 stands for no recognised
    /// source.
    /// </summary>
    public enum EventType
    {
        UndefinedEvent      = 0x0000,
        DataLogger          = 0x444C,   //'DL' 
        MonitorData         = 0x4D4E,   //'MN'
        SSEBlockEvent       = 0x5345,   //'SE'
        EventRecorder       = 0x4552,   //'ER'
        SSE                 = SSEBlockEvent,
        // DECS-2100 (016): graph (data logger) and monitor event files.
        GPH                 = DataLogger,
        MTP                 = MonitorData,
        // ScreenLibrary (014): fault waveform and sequence-of-events records ('FW', 'SO').
        FaultWaveform       = 0x4657,
        SequenceOfEvents    = 0x534F,
        // ECS-2100 (017): graph and monitor records open the graph channel view, SSE records the SSE view.
        GPHSensitivity      = DataLogger,
        LTCMaxMinLimits     = MonitorData,
        SSECCP              = SSEBlockEvent,
    }
}

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Delegate for reporting progress to window consuming this interface, 
    /// signature defined here
    /// </summary>
    /// <param name="sender">AttentionPlot instance</param>
    /// <param name="blockName">block triggering data acquisition</param>
    public delegate void DataRetrievalComplete(object sender, string blockName);

    /// <summary>
    /// Delegate for reporting progress to window consuming this interface, 
    /// signature defined here
    /// </summary>
    /// <param name="sender">AttentionPlot instance</param>
    /// <param name="blockName">block triggering data acquisition</param>
    public delegate void DataRetrievalProgress(object sender, string blockName, int bytesRead, int bytesToRead);


    /// <summary>
    /// This Interface provides COM access to document functionality
    /// within the datalib. 
    /// </summary>
    public interface IEventsDocument : IDisposable
    {
        /// <summary>
        /// Open an event file specified by the filename
        /// </summary>
        /// <param name="filename"></param>
        /// <returns>Returns true on success and false on error.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool OpenDocument(string filename);

        /// <summary>
        /// Import channel data from an alternate file specified by
        /// the filename argument.
        /// </summary>
        /// <param name="filename"></param>
        /// <returns>Returns true on success and false on error.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool ImportChannelData(string filename);

        /// <summary>
        /// Retrieves data after block is triggered.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="waitForData"></param>
        /// <returns>Returns true on success and false on error.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool GetDataForEvent(string blockName, [MarshalAs(UnmanagedType.U1)] bool waitForData);
        /// <summary>
        /// Overload without the waitForData flag. It returns false on error, and progress and
        /// completion arrive through OnDataProgress and OnDataComplete, reported by block name.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        bool GetDataForEvent(string blockName);

        /// <summary>
        /// Abort the data retrieval for the given block.
        /// </summary>
        /// <param name="blockName"></param>
        void CancelDataRetrieval(string blockName);

        /// <summary>
        /// Save current device file as a new filename.
        /// </summary>
        /// <param name="filename"></param>
        void SaveAs(string filename);

        /// <summary>
        /// Return number of data channels in created device file or
        /// interprets data source as EVT data file.
        /// </summary>
        /// <returns></returns>
        int GetChannelCount();

        /// <summary>
        /// Gets channel data for index indicated.
        /// </summary>
        /// <param name="channelIndex"></param>
        /// <returns></returns>
        ChannelData GetChannelData(int channelIndex);

        /// <summary>
        /// Data source type.
        /// </summary>
        EventType EventType { get; }

        /// <summary>
        /// Name of the block which triggered the event.
        /// </summary>
        string EventBlock { get; }

        /// <summary>
        /// Name of the controller that triggered the event.
        /// </summary>
        string ControllerID { get; }

        /// <summary>
        /// Defines the number of samples that were taken before
        /// the event occurred.
        /// </summary>
        int PreTriggerSamples { get; }

        /// <summary>
        /// Amount of time between data samples.
        /// </summary>
        TimeSpan SampleRate { get; }

        /// <summary>
        /// Date and time of the event.
        /// </summary>
        DateTime EventTime { get; }

        /// <summary>
        /// Date and time of the end of the event.
        /// </summary>
        DateTime EventEndTime { get; }

        /// <summary>
        /// Returns a string describing the contents of the data source.
        /// </summary>
        string DataProperties { get; }

        /// <summary>
        /// Exports channel data as text file.
        /// </summary>
        /// <returns>full path of generated file on success and NULL on error</returns>
        string ExportAsText();
        
        
        /// <summary>
        /// Puts event doc in a ready state to receive a new event.
        /// </summary>
        void ResetEvent();

        /// <summary>
        /// Attaches to receive document events.
        /// </summary>
        /// <param name="context"></param>
        void Attach(object context);

        /// <summary>
        /// Detaches to receive document events.
        /// </summary>
        /// <param name="context"></param>
        void Detach(object context);

        /// <summary>
        /// Delegate for reporting progress
        /// </summary>
        event DataRetrievalComplete OnDataComplete;

        /// <summary>
        /// Delegate for reporting progress
        /// </summary>
        event DataRetrievalProgress OnDataProgress;
    }
}
