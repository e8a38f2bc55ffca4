/*
 * Serves as the shared base for logger program blocks. It keeps channel count, sample count and
 * sample rate, sizes one logged record from the data types of its channels, and turns input
 * lookups into LoggerInput wrappers. Each constructor runs the virtual Initialize and disposes the
 * base block if that throws. Assigning or unassigning acts only in the Temporary configuration:
 * unassigning first snapshots every input through SaveState, and reassigning restores those
 * snapshots, has the derived class assign its ports, sets an execution mask when the strategy is
 * Selected, and has the block list reorder.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Runtime.ExceptionServices;
using Basler.TracerX;
using Basler.BESTCOMSPro.Utilities;
using ccAccess.CAccess;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public abstract class BaseLoggerBlock : Block, ILoggerBlock
    {
        private static Logger log = Logger.GetLogger("ccTool.App.BaseLoggerBlock");

        private LoggerType _type;
        private Color _color;
        /// <summary>
        /// Snapshot list built on the first unassign by SaveState, with one LoggerInput per input
        /// numbered from 1. It stays null until then, which RestoreState treats as nothing to
        /// restore.
        /// </summary>
        private List<LoggerInput> _inputList;

        #region Attributes

        /// <summary>Current active number of configured channels.</summary>
        protected int _channelCount;
        /// <summary>Maximum number of configured channels.</summary>
        protected int _maxChannelCount;
        /// <summary>SampleCount is the number of raw samples that will be transmitted in the cumulative LoadProfile response.</summary>
        protected int _sampleCount;
        /// <summary>SampleRate is the desired span of time from one raw reecord to the next.</summary>
        protected TimeSpan _sampleRate;
        /// <summary>
        /// Backing value for RawSampleRate. Initialize does not reset it, so it starts at 0 until
        /// it is set.
        /// </summary>
        protected int _rawSampleRate;
        #endregion

        #region Abstract Methods
        /// <summary>Returns based on the state of the Enable parameter.</summary>
        /// <returns>True if enabled, otherwise false.</returns>
        public abstract bool IsRunning();
        /// <summary>Iterate all the ports on the Block and assign to the device.</summary>
        protected abstract void AssignAllPorts();
        #endregion

        #region Constructors and Disposal
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockConstructor1"]/*' />
        protected BaseLoggerBlock(IDomain domain, int blockNumber, ConfigType config, Color color, LoggerType type)
            : base(blockNumber, domain, config)
        {
            _type = type;
            _color = color;

            // Tracks whether Initialize finished. If Initialize throws, the finally block disposes
            // the base block so the half-built object frees what the base constructor acquired,
            // and the exception then carries on to the caller.
            bool objectCreated = false;
            try
            {
                // Initialize is virtual, so a derived override runs here before the derived
                // constructor body has set any of its own fields.
                Initialize();

                objectCreated = true;
            }
            finally
            {
                if (!objectCreated)
                    base.Dispose(true);
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockConstructor2"]/*' />
        /// <summary>A logger block over the engine's block; it takes no colour of its own.</summary>
        internal unsafe BaseLoggerBlock(CProgramBlock* block, IDomain domain, ConfigType config, LoggerType type)
            : base(block, domain, config)
        {
            // _color is left at default(Color), which the Color property then returns.
            _type = type;

            bool objectCreated = false;
            try
            {
                Initialize();

                objectCreated = true;
            }
            finally
            {
                if (!objectCreated)
                    base.Dispose(true);
            }
        }

        protected BaseLoggerBlock(
            IDomain domain,
            Block block,
            ConfigType config,
            Color color,
            LoggerType type)
            : base((Block)block, domain, config)
        {
            _type = type;
            _color = color;

            bool objectCreated = false;
            try
            {
                Initialize();

                objectCreated = true;
            }
            finally
            {
                if (!objectCreated)
                    base.Dispose(true);
            }
        }

        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockDispose"]/*' />
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            IDisposable disposePtr;
            // When disposing, the list clearing is wrapped so that base.Dispose(true) still runs
            // if it throws. The finalizer path touches no managed list and only forwards to the
            // base.
            if (disposing)
            {
                try
                {
                    if (_inputList != null)
                    {
                        _inputList.Clear();
                        disposePtr = _inputList as IDisposable;
                        if (disposePtr != null)
                            disposePtr.Dispose();
                    }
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
        #endregion

        #region Properties

        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_ChannelCount"]/*' />
        public virtual int ChannelCount
        {
            get { return _channelCount; }
            set
            {
                // No range check is made: a value above MaxChannelCount is kept, and RecordSize
                // will then ask GetChannel for that many channels.
                _channelCount = value;
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_Color"]/*' />
        public virtual Color Color
        {
            get { return _color; }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_HideWhenRunning"]/*' />
        public virtual bool HideWhenRunning
        {
            // The base logger always reports false here; derived blocks may override it.
            get { return false; }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_LoggerBlockType"]/*' />
        public virtual LoggerType LoggerBlockType
        {
            get { return _type; }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_MaxChannelCount"]/*' />
        public virtual int MaxChannelCount
        {
            get { return _maxChannelCount; }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_RawSampleRate"]/*' />
        public virtual int RawSampleRate
        {
            get { return _rawSampleRate; }
            set
            {
                _rawSampleRate = value;
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_RecordSize"]/*' />
        public virtual int RecordSize
        {
            get
            {
                // Calculate the record size in bytes for the block.
                int recordSize = 0;
                // An unassigned block, or one with ChannelCount 0, yields 0 bytes.
                if (IsAssigned)
                {
                    // Channels are numbered 1 through ChannelCount, and a null channel adds
                    // nothing. Example: INT, STAT and SPS channels give 2 + 4 + 4 = 10 bytes.
                    for (int channel = 1; channel <= ChannelCount; channel++)
                    {
                        IBlockIO port = GetChannel(channel);
                        if (port != null)
                        {
                            // Each INT (2-bytes ) STAT (4-bytes) SPS (4 bytes)
                            switch (port.DataType)
                            {
                                case CMPDataType.dtINT:
                                    recordSize += 2;
                                    break;
                                case CMPDataType.dtSTAT:
                                case CMPDataType.dtSPSHandle:
                                case CMPDataType.dtSPS:
                                    recordSize += 4;
                                    break;
                                default:
                                    // Any other data type counts as 2 bytes, the same as INT.
                                    recordSize += 2;
                                    break;
                            }
                        }
                    }
                }
                return recordSize;
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_SampleCount"]/*' />
        public virtual int SampleCount
        {
            get { return _sampleCount; }
            set
            {
                _sampleCount = value;
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_SampleRate"]/*' />
        public virtual TimeSpan SampleRate
        {
            get { return _sampleRate; }
        }
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockProp_TickInterval"]/*' />
        public virtual TimeSpan TickInterval
        {
            get
            {
                // Throws InvalidCastException if Domain is not the concrete Domain type.
                double tintRate = ((Domain)Domain).ProductInfo.TintRate.TotalMilliseconds;
                // Multiplies the sample rate in milliseconds by the tint rate in milliseconds and
                // treats the product as milliseconds. With the 1 ms default rate and a 4 ms tint
                // rate this gives 4 ms, which is 40000 ticks. Convert.ToInt64 rounds a fractional
                // tick count to the nearest whole value, with ties going to even.
                return TimeSpan.FromTicks(Convert.ToInt64(this.SampleRate.TotalMilliseconds *
                    tintRate * TimeSpan.TicksPerMillisecond));
            }
        }
        #endregion

        #region Methods

        #region ILoggerBlock Methods

        /// <include file='XmlComments.xml' path='//item[@name="LoggerBlockAssignBlock"]/*' />
        public virtual unsafe void AssignBlock(bool assigned)
        {
            // Outside the Temporary configuration the call does nothing at all.
            if ((ConfigType)Context.Configuration == ConfigType.Temporary)
            {
                // The snapshot is taken before IsAssigned turns false, while the inputs still hold
                // their assignments.
                if (assigned == false)
                    SaveState(Context.Configuration);

                IsAssigned = assigned;
                if (assigned == true)
                {
                    // Puts back the snapshot saved by the last unassign, if there was one, and
                    // then the derived class assigns its ports.
                    RestoreState(Context.Configuration);
                    AssignAllPorts();
                    // The strategy table reorder that follows runs on every assign, whether or not
                    // the strategy is Selected.
                    if (this.ExecutionStrategy.Value == (int)BlockExecutionStrategy.Selected)
                    {
                        ushort op = (ushort)0x0;
                        // Maps executions per cycle to a mask: 1 gives 0x1, 2 gives 0x101, 4 gives
                        // 0x1111, 8 gives 0x5555 and 16 gives 0xFFFF. Any other count leaves the
                        // mask at 0. Example: MaxExecutionsPerCycle 4 hits case 3 and sends
                        // 0x1111.
                        switch (MaxExecutionsPerCycle - 1)
                        {
                            case 0:
                                op = (ushort)0x1;
                                break;
                            case 1:
                                op = (ushort)0x101;
                                break;
                            case 3:
                                op = (ushort)0x1111;
                                break;
                            case 7:
                                op = (ushort)0x5555;
                                break;
                            case 15:
                                op = (ushort)0xFFFF;
                                break;
                        }

                        Module1.ProgramBlockSetExecutionStrategy(WrappedBlock, (ConfigurationTypeLegacy)Context.Configuration, op);
                    }

                    // Tell the sorting list to recalculate its order
                    ((Domain)Domain).BlockList.UpdateStrategyTableIndexes(Context.Configuration);
                }
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="LoggerBlockGetChannel"]/*' />
        public virtual IBlockIO GetChannel(int channelNumber)
        {
            // Builds a new BlockInput on each call, so this base never returns null and callers
            // never share an instance.
            return new BlockInput(this, channelNumber, Domain);
        }
        #endregion

        #region IBlock Methods

        public override IBlockIO FindInput(int inputNumber)
        {
            // Uses the base lookup only to resolve the number to a name, then rebuilds the port as
            // a LoggerInput. If the base finds no match, this returns null.
            IBlockIO tmpInput = base.FindInput(inputNumber);
            if (tmpInput != null)
            {
                return FindInput(tmpInput.Name);
            }
            return null;
        }
        public override IBlockIO FindInput(string inputName)
        {
            // Always builds a new LoggerInput, with no check here that the name exists.
            return new LoggerInput(Domain, this, inputName);
        }
        public override unsafe IBlockIO GetInput(CProgramBlockInput* input)
        {
            // A null native input pointer yields null instead of a wrapper.
            if (input != null)
            {
                return new LoggerInput(input, Domain, this, this.Context);
            }
            return null;
        }
        public override IBlockIO GetInput(int inputNumber)
        {
            return FindInput(inputNumber);
        }
        public override IBlockIO GetInput(string inputName)
        {
            return FindInput(inputName);
        }
        public override IBlockIO GetPort(int portNumber, PortType portType)
        {
            // Only input ports go through the logger lookups; output ports use the base block's
            // lookup.
            if (portType == PortType.Input)
            {
                return GetInput(portNumber);
            }
            else
                return base.GetPort(portNumber, portType);
        }
        public override IBlockIO GetPort(string portName, PortType portType)
        {
            if (portType == PortType.Input)
            {
                return GetInput(portName);
            }
            else
                return base.GetPort(portName, portType);
        }
        #endregion

        #region Utility Methods
        /// <include file='XmlComments.xml' path='//item[@name="BaseLoggerBlockInitialize"]/*' />
        protected virtual void Initialize()
        {
            // Sets the counts to 0 and the sample rate to 1 ms, leaving the raw sample rate and
            // the snapshot list untouched.
            _maxChannelCount = 0;
            _channelCount = 0;
            _sampleCount = 0;
            _sampleRate = TimeSpan.FromMilliseconds(1d);
        }
        
        /// <include file='XmlComments.xml' path='//item[@name="ILoggerBlockSetModifiedFlag"]/*' />
        protected unsafe void SetModifiedFlag()
        {
            //   This prevents the modified flag from being set when switching configurations (i.e. Actual
            //   to Temporary or vice-versa).
            if ((ConfigType)Context.Configuration == ConfigType.Temporary)
                Module1.AdminDocSetModifiedFlag(Domain.GetDocument(), 1);

        }
        /// <include file='XmlComments.xml' path='//item[@name="ILoggerBlockUpdateParameter"]/*' />
        protected void UpdateParameter(string parmName, string value)
        {
            // Does nothing for an unassigned block or for a parameter name the lookup cannot find.
            if (IsAssigned)
            {
                IBlockIO paramIO = FindInput(parmName, true);
                if (paramIO != null)
                {
                    Assignment assignment = paramIO.get_Assignment(Context.Configuration);
                    // The new value is parsed in the port's display base, then written back for
                    // the current configuration.
                    assignment.Update(value, paramIO.DisplayBase);
                    // The document is marked modified only when UpdateAssignment reports a change,
                    // and SetModifiedFlag further limits that to the Temporary configuration.
                    if (paramIO.UpdateAssignment(assignment, Context.Configuration, true, true))
                    {
                        SetModifiedFlag();
                    }
                }
            }
        }
        /// <include file='XmlComments.xml' path='//item[@name="ILoggerBlockGetParameterValue"]/*' />
        protected NumericValue GetParameterValue(string parmName)
        {
            // Stays null when the parameter is not found, so callers must check the result before
            // use.
            NumericValue numValue = null;
            // Get the parameter
            BlockInput paramIO = FindInput(parmName, true);
            if (paramIO != null)
            {
                // Update the general type based on a numeric assignment.
                NumericValue paramValue = paramIO.get_Value(Context.Configuration);
                numValue = paramValue as NumericValue;
            }
            return numValue;
        }

        #endregion

        #region Internal Methods

        /// <include file='XmlComments.xml' path='//item[@name="ILoggerBlockSpecialConversionIsRequired"]/*' />
        internal virtual bool SpecialConversionRequired(IBlockIO port)
        {
            // By default, no special conversion is required.
            return false;
        }

        #endregion

        #region Private Methods

        private void SaveState(ConfigType config)
        {
            //   This method is only called when an analog or digital logger is being
            //   modified.  Thus the Temporary configuration is the only list that
            //   is changed.
            if (_inputList == null)
            {
                _inputList = new List<LoggerInput>();
                // The list is built once, and later calls reuse it, so inputs added after the
                // first save are not in it.
                for (int currentInput = 1; currentInput <= InputCount; currentInput++)
                {
                    _inputList.Add(new LoggerInput(Domain, this, currentInput));
                }
            }
            // Loop through the list of parameter clones and save them in the list.
            foreach (LoggerInput saveIO in _inputList)
            {
                // Each input stores its own state for the given configuration.
                saveIO.SaveState(config);
            }
        }
        private void RestoreState(ConfigType config)
        {
            // Only if the port list is not null do we want to iterate through the list
            // and restore the parameter assignment.
            if (_inputList != null)
            {
                // This runs only after some earlier SaveState. Each input puts back its saved
                // state, and the domain is notified once after all of them.
                foreach (LoggerInput restoreIO in _inputList)
                {
                    restoreIO.RestoreState(config);
                }
                // Notify the Domain that the assignment has changed.
                ((Domain)Domain).NotifyAssignmentChanged();
            }
        }
        #endregion
        #endregion
    }
}
