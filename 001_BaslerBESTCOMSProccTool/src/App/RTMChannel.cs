/*
 * Represents one monitored input channel as a port that also collects points: sequence numbers
 * paired with float values. It also keeps a per-configuration cache of the data type of whatever
 * feeds the channel. The copy constructor produces a channel with the same settings and cached
 * type but no points, which RTMTask relies on when it copies buffers. Updating an assignment
 * refreshes the cached type, and AddPoint and Reset keep the two point lists in step.
 */
using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;

using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;

using Basler.BESTCOMSPro.ccTool.Config;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public class RTMChannel : RTMPort
    {
        private bool _enabled;
        private List<int> _xAxis;
        private List<float> _data;
        private Dictionary<ConfigType, IODataType> _dataTypes;

        /// <summary>
        /// If anything below throws, the base port is disposed before the exception leaves, so a
        /// failed copy releases what the base constructor set up.
        /// </summary>
        internal RTMChannel(RTMChannel channel)
            : base(channel)
        {
            IODataType dt;

            _enabled = channel._enabled;
            _xAxis = null;
            _data = null;
            _dataTypes = null;

            bool isInitialized = false;

            try
            {
                _context = new ContextFlags(channel.Context);
                _xAxis = new List<int>();
                _data = new List<float>();
                _dataTypes = new Dictionary<ConfigType, IODataType>();

                // Only the type for the copy's own configuration is carried over, taken from the
                // source's cache or computed from the source's assignment.
                if (!channel._dataTypes.TryGetValue(_context.Configuration, out dt))
                {
                    dt = channel.GetDataType(_context.Configuration);
                }

                _dataTypes[_context.Configuration] = dt;

                isInitialized = true;
            }
            finally
            {
                if (!isInitialized)
                    base.Dispose(true);
            }
        }

        /// <summary>
        /// Starts disabled, with empty point lists and an empty type cache; failures are handled as
        /// in the copy constructor.
        /// </summary>
        internal RTMChannel(BlockInput port, IDomain domain)
            : base(port, domain)
        {
            _enabled = false;
            _xAxis = null;
            _data = null;
            _dataTypes = null;
            bool isInitialized = false;

            try
            {
                _xAxis = new List<int>();
                _data = new List<float>();
                _dataTypes = new Dictionary<ConfigType, IODataType>();

                isInitialized = true;
            }
            finally
            {
                if (!isInitialized)
                    base.Dispose(true);
            }
        }

        private void _Cleanup()
        {
            Reset();
            if (_xAxis != null)
            {
                if (_xAxis is IDisposable) ((IDisposable)_xAxis).Dispose();
            }

            if (_data != null)
            {
                if (_data is IDisposable) ((IDisposable)_data).Dispose();
            }

            if (_context != null)
            {
                if (_context is IDisposable) ((IDisposable)_context).Dispose();
            }

            if (_dataTypes != null)
            {
                _dataTypes.Clear();
                if (_dataTypes is IDisposable)
                    ((IDisposable)_dataTypes).Dispose();
            }
        }

        [System.Runtime.CompilerServices.IndexerName("AssignmentDataType")]
        internal IODataType this[ConfigType config]
        {
            get
            {
                IODataType dt = IODataType.UnsignedInteger;

                if (!_dataTypes.TryGetValue(config, out dt))
                {
                    dt = GetDataType(config);
                }

                return dt;
            }
        }

        internal void Reset()
        {
            lock (this)
            {
                if (_xAxis != null)
                    _xAxis.Clear();

                if (_data != null)
                    _data.Clear();
            }
        }

        /// <summary>
        /// Appends to both lists under the lock, so a sequence number and its value land at the
        /// same index.
        /// </summary>
        internal void AddPoint(int seqNumber, float value)
        {
            lock (this)
            {
               
                _xAxis.Add(seqNumber);                
                _data.Add(value);
            }
        }

        public bool Enabled
        {
            get
            {
                return _enabled;
            }
            set
            {
                _enabled = value;
            }
        }

        /// <summary>
        /// Created on first use if absent, so callers never receive null.
        /// </summary>
        public List<int> SequenceNumbers
        {
            get
            {
                if (_xAxis == null)
                {
                    _xAxis = new List<int>();
                }

                return _xAxis;
            }
        }

        public List<float> Data
        {
            get
            {
                if (_data == null)
                {
                    _data = new List<float>();
                }

                return _data;
            }
        }

        
        

        /// <summary>
        /// The base is called with warnings ignored, whatever ignoreWarnings says. The data type
        /// for config is then recomputed so the cache follows the new assignment, and the result is
        /// written to the verbose log.
        /// </summary>
        public override bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings, bool ignoreDynamicAssgnmtWarning)
        {
            IODataType dt;
            bool updated = base.UpdateAssignment(assignment, config, true, ignoreDynamicAssgnmtWarning);

            if (updated && config == ConfigType.RunningConfig && _assignmentChanged)
            {
                RaiseAssignmentChanged();
            }

            GetDataType(config);

            dt = IODataType.UnsignedInteger;

            if (!_dataTypes.TryGetValue(config, out dt))
            {
                dt = GetDataType(config);
            }

            Utils.LogVerbose(string.Format("RTMChannel::UpdateAssignment {0}, DataType={1}", Name,dt));

            return updated;
        }

        /// <summary>
        /// Drops ignoreWarnings and calls the four-argument form with both flags false.
        /// </summary>
        public override bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings)
        {
            return UpdateAssignment(assignment, config, false, false);
        }

        public override bool UpdateAssignment(Assignment assignment, ConfigType config)
        {
            return UpdateAssignment(assignment, config, false);
        }

        /// <summary>
        /// Uses the configuration of the channel's context.
        /// </summary>
        public override bool UpdateAssignment(Assignment assignment)
        {
            return UpdateAssignment(assignment, Context.Configuration);
        }

        /// <summary>
        /// A port assignment takes the data type of the named block's output at the given port
        /// number, and a constant takes the constant's own type. Any other assignment type, a
        /// missing block or port, or no assignment at all leaves UnsignedInteger. The result is
        /// cached for config in every case, and the assignment is disposed after use.
        /// </summary>
        private IODataType GetDataType(ConfigType config)
        {
            Assignment asn;
            IODataType dt = IODataType.UnsignedInteger;

            asn = get_Assignment(config);

            if (asn != null)
            {
                switch (asn.Type)
                {
                    case AssignmentType.Port:
                        IBlock block = _domain.BlockList.GetBlock(asn.BlockName);
                        if (block != null)
                        {
                            IBlockIO port = block.GetOutput(asn.PortNumber);
                            if (port != null)
                                dt = port.DataType;
                        }
                        break;
                    case AssignmentType.Constant:
                        dt = asn.Value.DataType;
                        break;
                }

                asn.Dispose();
            }

            _dataTypes[config] = dt;

            return dt;
        }

        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            
            if (disposing) 
            {
                try 
                {
                    _Cleanup();
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
                base.Dispose(false);
        }

    }



       
}
