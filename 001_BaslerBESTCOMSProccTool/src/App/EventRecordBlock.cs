using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Drawing;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    #region Event Record Block Information
    /// <summary>
    ///  Event Record data source
    /// </summary>
    public sealed partial class EventRecordBlock : BaseLoggerBlock
    {
        /// <summary>
        /// This field hides the base field of the same name (if there is one); SampleRate reads
        /// this one while unassigned.
        /// </summary>
        private TimeSpan _sampleRate;
        private bool _enabled;

        #region constructors
        /// <summary>
        /// Constructor for block provided with name and index
        /// </summary>
        internal unsafe EventRecordBlock(CProgramBlock* block, IDomain domain, ConfigType config)
            : base((CProgramBlock*)block, domain, config, LoggerType.ERECORD) { }

        /// <summary>
        /// Constructor for block provided with name and index
        /// </summary>
        internal EventRecordBlock(IDomain domain, int blockNumber, ConfigType config, Color color)
            : base(domain, blockNumber, config, color, LoggerType.ERECORD) { }

        /// <summary>
        /// Copy constructor is used when the configuration is changed so that the state of the old configuration is preserved.
        /// </summary>
        internal EventRecordBlock(IDomain domain, Block block, ConfigType config, Color color)
            : base(domain, block, config, color, LoggerType.ERECORD) { }
        #endregion constructors

        #region Private Methods
        private void EnsureBlockDisposed()
        {
            // You can't call methods of block class from dispose (ErrInfo object is a memory leak).
        }
        #endregion Private Methods

        #region Properties

        // -------------------------------------------------------------------
        // Get the total SIZE of the allocated contents of the ERECORD block.
        // -------------------------------------------------------------------
        public uint AllocatedSize
        {
            get
            {
                // This also caches the current SampleCount into _sampleCount as a side effect.
                _sampleCount = SampleCount;
                int recordSize = RecordSize;

                // Example: 100 samples of 8-byte records give 800. A negative product wraps around
                // when cast to uint.
                return (uint)(_sampleCount * recordSize);
            }
        }

        //=========================================================================================
        //                      NSIGNALS
        //=========================================================================================
        public override int ChannelCount
        {
            get
            {
                if (IsAssigned == true)
                    return GetParameterValue("NSIGNALS").IntegerValue;
                else
                    return _channelCount;
            }

            set
            {
                _channelCount = value;
                UpdateParameter("NSIGNALS", value.ToString());
            }
        }

        //=========================================================================================
        // Value of the logger's ENABLE port; setting it assigns logic true or false to the port.
        //=========================================================================================
        public bool Enabled
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
               // Any nonzero ENABLE value reads as true.
               if (IsAssigned == true)
                    return Convert.ToBoolean(GetParameterValue("ENABLE").IntegerValue);
                else
                    return _enabled;
            }

            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                // The cache always updates; the port changes only while assigned, and only if an
                // ENABLE input is found.
                _enabled = value;
                if (this.IsAssigned == true)
                {
                    // The ENABLE port gets a logic assignment, not a parameter value as the other
                    // settings do.
                    BlockInput assignment = this.FindInput("ENABLE", true);
                    if (assignment != null)
                    {
                        if (value == true)
                        {
                            assignment.AssignLogicTrue();
                        }
                        else
                        {
                            assignment.AssignLogicFalse();
                        }
                    }
                }
            }
        }

        //=========================================================================================
        // Amount analog value of the "fall_level" port
        //=========================================================================================
        private float _fallLevel;

        public float FallLevel
        {
            get
            {
                if (IsAssigned == true)
                    return GetParameterValue("FALL_LEVEL").FloatValue;
                else
                    return _fallLevel;
            }

            set
            {
                _fallLevel = value;
               // The float is written with the current culture's ToString, so the decimal
               // separator depends on the locale.
               UpdateParameter("FALL_LEVEL", value.ToString());
            }
        }

        //==========================================================================================================
        // HideWhenRunning - only display while running - hide it while an assignment is being viewed
        // Only hide the Event Record (SER) every time the app goes into Run mode, and stay hidden
        // until the user makes an assingment change that makes the logger real again
        //==========================================================================================================
        public override bool HideWhenRunning
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return true;
            }
        }

        // -------------------------------------------------------------------
        // Number of data from (prior to) trigger point (of total records).
        private int _preTriggerCount;
        /// <summary>
        /// The number of samples kept before the trigger; the SampleCount setter caps it at
        /// NSAMPLES.
        /// </summary>
        public int PreTriggerCount
        {
            get
            {
                if (IsAssigned == true)
                    return GetParameterValue("PRE_TRIG").IntegerValue;
                else
                    return _preTriggerCount;
            }

            set
            {
                _preTriggerCount = value;
                UpdateParameter("PRE_TRIG", value.ToString());
            }
        }

        public override int RawSampleRate
        {
            set
            {
                _rawSampleRate = value;
                UpdateParameter("RATE", value.ToString());
            }
        }

        //=========================================================================================
        //    RISE_LEVEL
        //=========================================================================================
        private float _riseLevel;

        public float RiseLevel
        {
            get
            {
                if (IsAssigned == true)
                    return GetParameterValue("RISE_LEVEL").FloatValue;
                else
                    return _riseLevel;
            }

            set
            {
                _riseLevel = value;
                UpdateParameter("RISE_LEVEL", value.ToString());
            }
        }


        //=========================================================================================
        // Total number of sample count or records of an event to be acquired.
        //=========================================================================================
        public override int SampleCount
        {
            get
            {
                // Assigned blocks report the device's NSAMPLES; unassigned blocks report the
                // cached value.
                if (IsAssigned == true)
                    return GetParameterValue("NSAMPLES").IntegerValue;
                else
                    return _sampleCount;
            }
            set
            {
                _sampleCount = value;                
                int preTrigCount;
                // The current pre-trigger count is read from the same source as the getters: the
                // device when assigned, otherwise the cache.
                if (IsAssigned == true)
                    preTrigCount = GetParameterValue("PRE_TRIG").IntegerValue;
                else
                    preTrigCount = _preTriggerCount;

                int numSamples = _sampleCount;
                // Keeps PRE_TRIG no larger than NSAMPLES. Example: setting 50 samples with
                // PRE_TRIG 80 lowers PRE_TRIG to 50 before NSAMPLES is written.
                if (numSamples < preTrigCount)
                {
                    _preTriggerCount = numSamples;
                    UpdateParameter("PRE_TRIG", numSamples.ToString());
                }
                UpdateParameter("NSAMPLES", numSamples.ToString());
            }
        }

        public override TimeSpan SampleRate
        {
            get
            {
                // For the event recorder, RATE is read in milliseconds; the data logger reads the
                // same name in seconds.
                if (IsAssigned == true)
                    return TimeSpan.FromMilliseconds(GetParameterValue("RATE").IntegerValue);
                else
                    return _sampleRate;
            }
        }

        // -------------------------------------------------------------------
        // Period between successive logging.
        // -------------------------------------------------------------------
        public double TickIntervalMsec
        {
            get
            {
                double t_int = Domain.ProductInfo.TintRate.TotalMilliseconds;
                double f_sampl = SampleRate.TotalMilliseconds;
                // Both values are in milliseconds, so this multiplies them. Example: a 2 ms rate
                // and a 4 ms interval give 8.
                return (f_sampl * t_int);
            }
        }
        #endregion Properties

        #region AcSELerator Architect and Initialization

        //==========================================================================================
        // Returns the RAM value of the first TRIG output
        //==========================================================================================
        [return: MarshalAs(UnmanagedType.U1)]
        public sealed override bool IsRunning()
        {
            bool isTriggering = false;
            // Only the first output with TRIG after the first character of its name is checked;
            // false when there is none.
            foreach (BlockOutput output in OutputList)
            {
                if (output != null)
                {
                    if (output.Name.IndexOf("TRIG", StringComparison.InvariantCultureIgnoreCase) > 0)
                    {
                        isTriggering = Convert.ToBoolean(output.RamValue.IntegerValue);
                        break;
                    }
                }
            }
            return isTriggering;
        }

        //==============================================================================================
        // Init fields to default values
        //==============================================================================================
        protected sealed override void Initialize()
        {
            base.Initialize();              // Sets up xmit & receive Engines and Ports List
            _sampleCount = 100;             //Hex default = 100;
            _preTriggerCount = 0;           // Inputs = 0;
            // This comment says seconds, but the default _sampleRate set below is 1 ms.
            _rawSampleRate = 1;             // SETTING: Sample every second, 

            foreach (BlockInput input in InputList)
            {
                if (input != null)
                {
                    if (input.Name.IndexOf("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
                        _maxChannelCount++;
                }
            }

            _sampleRate = TimeSpan.FromMilliseconds(1);     //Hex default = 1 ms
            _fallLevel = 0;                                 //Setting, double data type
            _riseLevel = 0;                                 //Setting, double data type
            _enabled = false;                               //Hex default
        }

         /// <summary>
         /// Override base class assignment routine, because these block performs other actions when
         /// being assigned (NotifyAssignmentChange is called, for example)
         /// </summary>
        protected sealed override void AssignAllPorts()
        {
            Context.DisableAssignmentChangeNotification = true;
            // Follows the same single-notification pattern as the data logger, with an extra reset
            // default for each setting port.
            foreach (IBlockIO port in get_InputList(true))
            {
                Assignment assignment = port.Assignment;
                if (assignment != null &&
                    assignment.Type == AssignmentType.Zero)
                {
                    if (port.Name.IndexOf("DATA", StringComparison.InvariantCultureIgnoreCase) > 0)
                    {
                        port.AssignZeroValue();
                    }
                    else if (port.Name.EndsWith("TRIG_FLT"))
                    {
                        port.AssignZeroValue();
                    }
                    else if (port.Name.EndsWith("TRIG_LOG"))
                    {
                        // The TRIG_LOG port gets logic false, not a zero value.
                        port.AssignLogicFalse();
                    }
                    else if (port.Name.EndsWith("ENABLE"))
                    {
                        Enabled = false;
                    }
                    else if (port.Name.EndsWith("T_CFG"))
                    {
                        port.AssignZeroValue();
                    }
                    else if (port.Name.EndsWith("PRE_TRIG"))
                    {
                        PreTriggerCount = 0;
                    }
                    else if (port.Name.EndsWith("RATE"))
                    {
                        RawSampleRate = 1;
                    }
                    else if (port.Name.EndsWith("NSIGNALS"))
                    {
                        ChannelCount = 1;
                    }
                    else if (port.Name.EndsWith("NSAMPLES"))
                    {
                        // This setter also clamps PRE_TRIG, so the order of the ports in the list
                        // can change which value PRE_TRIG ends with.
                        SampleCount = 100;
                    }
                    else if (port.Name.EndsWith("RISE_LEVEL"))
                    {
                        RiseLevel = 0;
                    }
                    else if (port.Name.EndsWith("FALL_LEVEL"))
                    {
                        FallLevel = 0;
                    }
                }
            }
            Context.DisableAssignmentChangeNotification = false;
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
    #endregion Event Record Block Information

}
