/*
 * Specializes the events document for SSE block (Bode) events. On first use it creates a native
 * Bode event document and fills in the event type and a trigger interval taken from the domain's
 * product info. Sample counts, channel lists and gain, phase and frequency display settings are
 * then read straight from that document. When built with a block, Attach, Detach, ResetEvent and
 * Close are forwarded to that block as an SseBlock; without one they do nothing. The checksum adds
 * per-channel sums, the parts of the UTC start and end times, and ChecksumOther's sum over the
 * native document.
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The Bode event data available in a Bode SSE block event.
    /// </summary>
    /// <remarks>
    /// <para>
    /// This object contains all the information about the Bode event trigger record source
    /// governing the event (i.e. only one data source per Bode event).
    /// </para>
    /// </remarks>
    public unsafe partial class BodeEventsDocument : EventsDocument
    {
        private static Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("ccTool.App.BodeEventsDocument");
        /// <summary>
        /// Null until the first GetDocument call, which creates it; every later call reuses the
        /// same native document.
        /// </summary>
        unsafe private CBodeEventDoc* _doc = null;
        private IBlock _block = null;
        private bool _eventInitialized = false;
        private bool _allDataRetrieved = false;

        unsafe internal BodeEventsDocument(IDomain domain, EventType eventType, IBlock block)
            : base(domain, eventType)
        {
            _block = block;
            _eventInitialized = false;
        }

        unsafe internal BodeEventsDocument(IDomain domain, EventType eventType)
            : base(domain, eventType)
        {
            // Without a block, Attach, Detach, ResetEvent and Close do nothing.
            _block = null;
            _eventInitialized = false;
        }

        unsafe internal CBodeEventDoc* GetDocument()
        {
            if (_doc == null)
            {
                // The cast keeps the numeric value of _eventType, so it relies on the two enums
                // using matching values.
                EventDataType eventType = (EventDataType)_eventType;
                _doc = Engine.NativeHeap.New<CBodeEventDoc>(eventType);
                _doc->EventType = (int)eventType;

                float tintRate;
                TimeSpan ts = ((Domain)_domain).ProductInfo.TintRate;
                // The TimeSpan becomes float milliseconds. For example, a 250 ms interval is
                // stored as 250.0f.
                tintRate = Convert.ToSingle(ts.TotalMilliseconds);
                _doc->TriggerInterval = tintRate;
            }
            return _doc;
        }

        internal override bool CheckClose()
        {
            // A nonzero native result means the event can close.
            return Convert.ToBoolean(GetDocument()->EventCheckClose());
        }

        internal override void Close()
        {
            // Removing a newly created delegate works because delegates compare by target and
            // method. Clearing _block afterwards makes a second Close, and any later Attach,
            // Detach or ResetEvent, do nothing.
            if (_block != null)
            {
                ((SseBlock)_block).OnDataAvailable -= new SseDataAvailableHandler(NotifyReadProgress);
                _block = null;
            }
        }

        internal override long CalculateCheckSum()
        {
            long dataSum = 0;
            // Each channel's checksum is added in turn, over a new channel list built on the
            // native document.
            foreach (BodeChannelData channel in new BodeChannelList(_domain, GetDocument()))
            {
                dataSum += ChecksumChannelData(channel);
            }

            DateTime date;
            // Converting to UTC keeps the sum the same whatever the machine's time zone. Each date
            // part adds its number; for example, a time of 10:15:30.250 adds 10+15+30+250 = 305,
            // on top of the month, day and year.
            date = this.EventTime.ToUniversalTime();
            log.VerboseFormat("StartTime {0}/{1}/{2} {3}:{4}:{5}.{6}",
                date.Month,
                date.Day,
                date.Year,
                date.Hour,
                date.Minute,
                date.Second,
                date.Millisecond);
            dataSum += date.Month;
            dataSum += date.Day;
            dataSum += date.Year;
            dataSum += date.Hour;
            dataSum += date.Minute;
            dataSum += date.Second;
            dataSum += date.Millisecond;

            date = this.EventEndTime.ToUniversalTime();
            log.VerboseFormat("EndTime {0}/{1}/{2} {3}:{4}:{5}.{6}",
                date.Month,
                date.Day,
                date.Year,
                date.Hour,
                date.Minute,
                date.Second,
                date.Millisecond);
            dataSum += date.Month;
            dataSum += date.Day;
            dataSum += date.Year;
            dataSum += date.Hour;
            dataSum += date.Minute;
            dataSum += date.Second;
            dataSum += date.Millisecond;

            // The pointer cast hands the Bode document to ChecksumOther as a base event document.
            // ChecksumOther's result is added to the channel and time sums.
            return (this.ChecksumOther((CEventDoc*)this.GetDocument())) + dataSum;
        }

        internal override uint GetControllerID()
        {
            return GetDocument()->m_eventTime.GetControllerDateTime().GetControllerID();
        }

        public override bool GetDataForEvent(string blockName)
        {
            // Forwards to the two-argument overload with false.
            return GetDataForEvent(blockName, false);
        }

        public override void ResetEvent()
        {
            Utils.AddEventForTesting("BodeEventsDocument::ResetEvent");
            if (_block != null)
            {
                ((SseBlock)_block).ResetEvent();
            }
        }

        public override void Save()
        {
            // Writes to the file name held in _fileName through SaveAs.
            SaveAs(_fileName);
        }

        public override void Attach(object context)
        {
            if (_block != null)
            {
                ((SseBlock)_block).Attach(context);
            }
        }

        public override void Detach(object context)
        {
            if (_block != null)
            {
                ((SseBlock)_block).Detach(context);
            }
        }

        public override int PreTriggerSamples
        {
            get { return (int)this.GetDocument()->GetPreSamples(); }
        }

        public override int SampleCount
        {
            get { return (int)this.GetDocument()->GetNumSamples(); }
        }

        public override int GetChannelCount()
        {
            // Builds a new channel list each time, so the count always reflects the native
            // document as it is now.
            return new BodeChannelList(_domain, GetDocument()).Count();
        }

        public override ChannelData GetChannelData(int channelIndex)
        {
            // The index is passed by ref to the channel list's GetEntry.
            return new BodeChannelList(_domain, GetDocument()).GetEntry(ref channelIndex);
        }

        public BodeChannelList DataChannels
        {
            get { return new BodeChannelList(this._domain, this.GetDocument()); }
        }

        public bool AutoCalcGain
        {
            // This property and the display settings below read _doc directly instead of calling
            // GetDocument. Something must therefore have called GetDocument first, or _doc is
            // still null. Native flags are ints, with nonzero meaning true and 1 or 0 written
            // back.
            get { return Convert.ToBoolean(_doc->m_bAutoCalcGain); }
            set { _doc->m_bAutoCalcGain = Convert.ToInt32(value); }
        }

        public int MaxGain
        {
            get { return _doc->m_nMaxGain; }
            set { _doc->m_nMaxGain = value; }
        }
        public int MinGain
        {
            get { return _doc->m_nMinGain; }
            set { _doc->m_nMinGain = value; }
        }
        public bool AutoCalcPhase
        {
            get { return Convert.ToBoolean(_doc->m_bAutoCalcPhase); }
            set { _doc->m_bAutoCalcPhase = Convert.ToInt32(value); }
        }
        public int MaxPhase
        {
            get { return _doc->m_nMaxPhase; }
            set { _doc->m_nMaxPhase = value; }
        }
        public int MinPhase
        {
            get { return _doc->m_nMinPhase; }
            set { _doc->m_nMinPhase = value; }
        }
        public bool AutoCalcFrequency
        {
            get { return Convert.ToBoolean(_doc->m_bAutoCalcFreq); }
            set { _doc->m_bAutoCalcFreq = Convert.ToInt32(value); }
        }
        public float MaxFrequency
        {
            get { return _doc->m_fMaxFreq; }
            set { _doc->m_fMaxFreq = value; }
        }
        public float MinFrequency
        {
            get { return _doc->m_fMinFreq; }
            set { _doc->m_fMinFreq = value; }
        }
        public int VertPixPerDiv
        {
            // The layout values from here down are read-only views of values held in the native
            // document.
            get { return _doc->m_nVertPixPerInc; }
        }
        public double GainUnitPerDiv
        {
            get { return _doc->m_dGainUnitPerInc; }
        }
        public int GainStartVal
        {
            get { return _doc->m_nGainStartVal; }
        }
        public double PhaseUnitPerDiv
        {
            get { return _doc->m_dPhaseUnitPerInc; }
        }
        public int PhaseStartVal
        {
            get { return _doc->m_nPhaseStartVal; }
        }
        public int HorzPixPerDiv
        {
            get { return _doc->m_nHorzPixPerInc; }
        }
        public double FreqStartVal
        {
            get { return _doc->m_dFreqStartVal; }
        }

        #region Custom Event Handling
        public event NewDataHandler OnNewData;
        #endregion

        /// <summary>
        /// Foundation Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing; false if finalizing.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
        unsafe protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The finally blocks make the base dispose run even if releasing resources here
                // throws.
                try
                {
                    ReleaseManagedResources();
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
            {
                try
                {
                    ReleaseNativeResources();
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }
    }
}
