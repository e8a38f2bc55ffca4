using System;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// One entry in a monitor layout. Its ID is a new GUID, and copies keep that ID.
    /// </summary>
    public class MonitorEntry : IDisposable
    {
        private MonitorEntryType _entryType;
        private string _name;
        private int _address;
        private Basler.BESTCOMSPro.Utilities.IODataType _dataType;
        private Basler.BESTCOMSPro.Utilities.NumberBaseType _displayType;
        private EngineeringUnits _engUnits;
        private int _blockNumber;
        private int _portNumber;
        private NumericValue _value;
        private string _id;
        private bool _valid;
        private int _controllerID;
        private int _regCount;
        private int _sizeInBytes;
        private bool _swapRegisters;

        public MonitorEntry()
        {
            _entryType = MonitorEntryType.Unused;
            _engUnits = null;
			// Controller 1 is the default, as the ControllerID property says.
			this._controllerID = 1;
			// EngUnits is never null after construction, so Dispose and the copy constructor can
			// rely on it.
			this._engUnits = new EngineeringUnits();

            _id = Guid.NewGuid().ToString();

            _value = new NumericValue();
        }

        /// <summary>
        /// Makes a deep copy of the engineering units and the value. RegisterCount, SizeInBytes and
        /// SwapRegisters are not copied and stay at zero or false.
        /// </summary>
        internal MonitorEntry(MonitorEntry monitor)
        {
            this._entryType = monitor._entryType;
            this._name = monitor._name;
            this._address = monitor._address;
            this._dataType = monitor._dataType;
            this._displayType = monitor._displayType;
            this._blockNumber = monitor._blockNumber;
            this._portNumber = monitor._portNumber;
            // The source must have non-null engineering units; an entry built by the public
            // constructor always does.
            this._engUnits = new EngineeringUnits(monitor._engUnits);
			this._controllerID = monitor._controllerID;
            if (monitor._value != null)
            {
                this._value = new NumericValue(monitor._value);
            }
            else
            {
                this._value = new NumericValue();
            }
            // The copy keeps the same unique ID, so the original and the copy compare as one
            // entry.
            this._id = monitor._id;
            this._valid = monitor._valid;
        }

        #region IDisposable Members
        /// <summary>
        /// Foundation Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing; false if finalizing.</param>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Dispose managed and native resources
                if (_engUnits != null)
                {
                    _engUnits.Dispose();
                }
                if (_value != null)
                {
                    _value.Dispose();
                }
            }
        }

        /// <summary>
        /// Public implementation of Dispose pattern callable by consumers.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        /// <summary>
        /// Replaces the engineering units without disposing the previous object.
        /// </summary>
        unsafe internal void AddEngUnit(CEngineerUnits* engUnit)
        {
			_engUnits = new EngineeringUnits(engUnit);
        }

        internal string UniqueID
        {
            get { return _id; }
        }

        #region Properties
        public MonitorEntryType EntryType
        {
            get { return _entryType; }
            set { _entryType = value; }
        }
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        public int Address
        {
            get { return _address; }
            set { _address = value; }
        }

        /// <summary>
        /// Sets or gets the data type of the monitor entry.
        /// </summary>
        /// <remarks>
        /// <para>
        /// This property is only valid if the monitor entry type is MonitorEntryType.Address.
        /// This value is only used internally within ccTool. Internally 
        /// the BESTCOMS monitor file stores engineering units in memory
        /// as a string and never explicitly defines an underlying
        /// datatype.
        /// </para>
        /// </remarks>
        public Basler.BESTCOMSPro.Utilities.IODataType DataType
        {
            get { return _dataType; }
            set { _dataType = value; }
        }

        /// <summary>
        /// Defines the display type for the monitor entry.
        /// </summary>
        /// <remarks>
        /// <para>
        /// From this perspective, the DisplayType property relates
        /// to numeric value only (and is therefore only valid if the
        /// EntryType is MonitorEntryType.Address.
        /// </para>
        /// </remarks>
        public Basler.BESTCOMSPro.Utilities.NumberBaseType DisplayType
        {
            get { return _displayType; }
            set { _displayType = value; }
        }

        /// <summary>
        /// Defines the engineering units for the monitor entry.
        /// </summary>
        public EngineeringUnits EngUnits
        {
            get { return _engUnits; }
        }

        /// <summary>
        /// Defines the block number for the monitor entry.
        /// </summary>
        /// <remarks>
        /// <para>
        /// The BlockNumber is meaningful only when the EntryType is MonitorEntry.Address.
        /// </para>
        /// </remarks>
        public int BlockNumber
        {
            get { return _blockNumber; }
            set { _blockNumber = value; }
        }

        /// <summary>
        /// Defines the port number for the monitor entry.
        /// </summary>
        /// <remarks>
        /// <para>
        /// The PortNumber is meaningful only when the EntryType is MonitorEntry.Attention.
        /// </para>
        /// </remarks>
        public int PortNumber
        {
            get { return _portNumber; }
            set { _portNumber = value; }
        }

        /// <summary>
        /// Value of the monitor entry.
        /// </summary>
        /// <remarks>
        /// <para>
        /// Meaningful only for when the entry type is MonitorEntry.Address.
        /// If setting, make sure to give the new value object the correct data arangement.
        /// </para>
        /// </remarks>
        public NumericValue Value
        {
            get { return _value; }
            // The setter stores a copy, so changes the caller makes later to its own object are
            // not seen here, and a null argument goes to the copy constructor.
            set { _value = new NumericValue(value); }
        }

        /// <summary>
        /// Whether or not the monitor entry is "valid"
        /// </summary>
        public bool Valid
        {
            get { return _valid; }
            set { _valid = value; }
        }

        /// <summary>
        /// The controller ID
        /// </summary>
		/// <remarks>Controller 1 is the default ID</remarks>
        public int ControllerID
        {
            get { return _controllerID; }
            set { _controllerID = value; }
        }

        public int RegisterCount
        {
            get { return _regCount; }
            set { _regCount = value; }
        }

        public int SizeInBytes
        {
            get { return _sizeInBytes; }
            set { _sizeInBytes = value; }
        }

        public bool SwapRegisters
        {
            get { return _swapRegisters; }
            set { _swapRegisters = value; }
        }
        #endregion
    }

    public class MonitorEntryList : LegacyListWrapper<MonitorEntry>
    {
		/// <summary>
		/// The layout pointer is borrowed from the caller, and the entry count is read live on each
		/// call.
		/// </summary>
		unsafe private CViewLayout* pMonitor;
        unsafe internal MonitorEntryList(IDomain app, CViewLayout* ptr)
            : base(app)
        {
			this.pMonitor = ptr;
        }

        #region ILegacyList Members

        unsafe public override bool MoreEntries(int index)
        {
            // Entries are counted by the native m_usNumEntries field, an unsigned 16-bit count.
            return (index < this.pMonitor->m_usNumEntries);
        }

        /// <summary>The entries of a layout are kept with its memory by the engine.</summary>
        unsafe public override MonitorEntry GetEntry(ref int index)
        {
            return Engine.NativeHeap.Get<System.Collections.Generic.List<MonitorEntry>>(this.pMonitor)[index];
        }

        #endregion ILegacyList Members
    }

    public partial class Monitor : IDisposable
    {
        private IDomain _domain;
		/// <summary>
		/// Set only by Import; the constructor that takes only a domain leaves it null.
		/// </summary>
		unsafe private CViewLayout* pMonitor;

        internal Monitor(IDomain domain, string filename)
        {
            _domain = domain;

            // Imports in the constructor, so a failed import stops the object from being built.
            Import(filename);
        }

        internal Monitor(IDomain domain)
        {
            _domain = domain;
        }

        internal static bool Export(string filename)
        {
            bool success = true;

            return success;
        }


        #region IDisposable members
        /// <summary>
        /// Foundation Dispose.
        /// </summary>
        /// <param name="disposing">true if disposing; false if finalizing.</param>
        protected virtual void Dispose(bool disposing)
        {
        }

        /// <summary>
        /// Public implementation of Dispose pattern callable by consumers.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        #region Properties

        /// <summary>
        /// The bridge number for all entries in this collection.
        /// </summary>
        /// <remarks>
        /// <para>
        /// This is non-zero for monitor files belonging to a ProKit controller.
        /// It is zero for all other controllers.
        /// </para>
        /// </remarks>
        unsafe public int BridgeNumber
        {
            // Dereferences pMonitor, so this needs an imported layout.
            get { return pMonitor->m_iBridgeNum; }
        }

        /// <summary>
        /// List of EntryPoint within the Monitor Collection
        /// </summary>
        unsafe public MonitorEntryList Entries
        {
            get { return new MonitorEntryList(_domain, pMonitor); }
        }


        #endregion
    }
}
