using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Drawing;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    #region Data Log Block Information
    /// <summary>
    /// Data logger block. Total capacity is 100,000 values, or 40,000 on legacy devices, shared
    /// among the active channels.
    /// </summary>
    public sealed class DataLogBlock : BaseLoggerBlock
    {
        #region constructors
        /// <summary>
        /// Constructor for block provided with name and index
        /// </summary>
        internal unsafe DataLogBlock(CProgramBlock* block, IDomain domain, ConfigType config)
            : base((CProgramBlock*)block, domain, config, LoggerType.DLOG) { }

        /// <summary>
        /// Constructor for block provided with  index
        /// </summary>
        internal DataLogBlock(IDomain domain, int blockNumber, ConfigType config, Color color)
            : base(domain, blockNumber, config, color, LoggerType.DLOG) { }

        
        /// <summary>
        /// Copy constructor is used when the configuration is changed so that the state of the old configuration is preserved.
        /// </summary>
        internal DataLogBlock(IDomain domain, Block block, ConfigType config, Color color)
            : base(domain, block, config, color, LoggerType.DLOG) { }
        #endregion constructors

        #region Private Methods
        /// <summary>
        /// Left empty on purpose: block methods must not be called during disposal.
        /// </summary>
        private void EnsureBlockDisposed()
        {
            // You can't call methods of block class from dispose (ErrInfo object is a memory leak).
        }
        #endregion Private Methods

        #region Properties
        //=========================================================================================
        //                         BUFFER SIZE
        //=========================================================================================
        public int BufferSize
        {
            get
            {
                int bufferSize;
                if (Domain.ProductInfo.IsLegacyDevice() == false)
                {
                     // Four bytes per value: 100,000 values give 400,000 bytes; on legacy devices,
                     // 40,000 values give 160,000 bytes.
                     bufferSize = 100000 * 4;

                }
                else
                    bufferSize = 40000 * 4;

                return bufferSize;
            }
        }

        //=========================================================================================
        //                         CHANNEL COUNT - NSIGNALS
        //=========================================================================================
        public override int ChannelCount
        {
            get
            {
                // Once assigned, the device parameter is the source of truth; the cached field is
                // used only while unassigned.
                if (IsAssigned == true)
                    return GetParameterValue("NSIGNALS").IntegerValue;
                else
                    return _channelCount;
            }

            set
            {
                _channelCount = value;
                // The field and the NSIGNALS parameter are always written together.
                UpdateParameter("NSIGNALS", value.ToString());
            }
        }

        //=========================================================================================
        //                         SAMPLE RATE - RATE
        //=========================================================================================
        public override int RawSampleRate
        {
            set
            {
                _rawSampleRate = value;
                UpdateParameter("RATE", value.ToString());
            }
        }

        //=========================================================================================
        /// Calculate how many samples are saved per a channel.  DLOG can acquire up to 100,000
        /// data in total
        //=========================================================================================
        public override int SampleCount
        {
            get
            {
                int channelCount = ChannelCount;

                // Calculate how many samples are saved per a channel.
                // DLOG can acquire up to 100,000 data in total.
                if (channelCount > 0)
                {
                    int numData;
                    if (Domain.ProductInfo.IsLegacyDevice() == false)
                    {
                         numData = 100000;

                    }
                    else
                        numData = 40000;

                    // Example: 100,000 values over 3 channels give 33,333 samples per channel; the
                    // remainder is dropped.
                    return Convert.ToInt32(Math.Truncate((double)numData / (double)channelCount));
                }
                else
                    return 0;
            }
            //not a good practice. SampleCount is a read-only property
            set{}
        }

        public override TimeSpan SampleRate
        {
            get
            {
                // For the data logger, RATE is read in seconds; the event recorder reads the same
                // name in milliseconds.
                if (IsAssigned == true)
                    return TimeSpan.FromSeconds(GetParameterValue("RATE").IntegerValue);
                else
                    return _sampleRate;
            }
        }

        // -------------------------------------------------------------------
        // Total number of data the DLOG can acquire (100,000).
        // -------------------------------------------------------------------
        public int TotalSampleCount
        {
            get
            {
                int numData;
                if (Domain.ProductInfo.IsLegacyDevice() == false)
                {
                     numData = 100000;

                }
                else
                    numData = 40000;

                return numData;

            }
        }

        //-------------------------------------------------------------------
        // Period between successive data acquisition
        //-------------------------------------------------------------------
        public override TimeSpan TickInterval
        {
            get { return SampleRate; }
        }
        #endregion Properties


        #region AcSELerator Architect and Initialization

        //==========================================================================================
        // The data logger is always reported as running
        //==========================================================================================
        [return: MarshalAs(UnmanagedType.U1)]
        public sealed override bool IsRunning()
        {
            return true;
        }

            
        //==============================================================================================
        // Init fields to default values
        //==============================================================================================
        protected sealed override void Initialize()
        {
            base.Initialize();              // Sets up xmit & receive Engines and Ports List

            _rawSampleRate = 1;             // SETTING: Sample every second

            foreach (BlockInput input in InputList)
            {
                if (input != null)
                {
                    // The check is "> 0", so a name that starts with "DATA" is not counted as a
                    // channel.
                    if (input.Name.IndexOf("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
                        _maxChannelCount++;
                }
            }

            _sampleRate = TimeSpan.FromSeconds(1);      //Default 1 second
        }

        /// <summary>
        /// Override base class assignment routine, because these block performs other actions when
        /// being assigned (NotifyAssignmentChange is called, for example)
        /// </summary>
        protected sealed override void AssignAllPorts()
        {
            // Notifications are held off during the bulk reassignment and sent once at the end.
            Context.DisableAssignmentChangeNotification = true;
            foreach (IBlockIO port in get_InputList(true))
            {
                Assignment assignment = port.Assignment;
                if (assignment != null &&
                    assignment.Type == AssignmentType.Zero)
                {
                    // Only ports still assigned Zero are touched; each kind is reset to its
                    // default.
                    if (port.Name.IndexOf("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
                    {
                        port.AssignZeroValue();
                    }
                    else if (port.Name.EndsWith("RATE"))
                    {
                        RawSampleRate = 1;
                    }
                    else if (port.Name.EndsWith("NSIGNALS"))
                    {
                        ChannelCount = 1;
                    }
                }
            }
            Context.DisableAssignmentChangeNotification = false;
            // A single notification covers all the ports changed above.
            Domain.NotifyAssignmentChanged();
        }

        /// <summary>
        /// Determines if a port's RamValue needs to have special conversion run against it
        /// so that a user can enter "human" readable values, instead of the "hex" values
        /// required internally by the DataLogger block.
        /// </summary>
        /// <param name="port"></param>
        /// <returns></returns>
        [return: MarshalAs(UnmanagedType.U1)]
        internal sealed override bool SpecialConversionRequired(IBlockIO port)
        {
            bool convert = false;
            if (port != null)
            {
                // DATA must appear after the first character of the name, matching the channel
                // count rule in Initialize.
                if (port.Name.IndexOf("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
                {
                    convert = true;
                }
            }
            return convert;
        }

        #endregion AcSELerator Architect and Intialization
        #region Protected Methods

        //================================================================================================
        // Performs explicit and garbage collector cleanup when being disposed of.
        //================================================================================================
        [HandleProcessCorruptedStateExceptions]
        protected sealed override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    EnsureBlockDisposed();
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
            {
                base.Dispose(false);
            }
        }
        #endregion Protected Methods
    }
    #endregion DataLog Software Control Block
}
