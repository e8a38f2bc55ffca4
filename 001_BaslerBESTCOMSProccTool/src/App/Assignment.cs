using System;
using Basler.BESTCOMSPro.DataLibrary;
using Basler.BESTCOMSPro.Utilities;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Represents a dynamic assignment object.
    /// </summary>
    /// <remarks>
    /// <para>
    /// Assignments can come in the form of port mappings (SEL, PW, etc.), or basic 
    /// numeric definitions (constants). Constants can be at 4 decimal precision (GOOSEAnalogIn, Constant)
    /// or 2 decimal precision (Logic Functions inputs, GOOSE digital values).
    /// </para>
    /// </remarks>
    public partial class Assignment : IDisposable {
        #region Ctors, Dtors ===============================================================

        /// <summary>
        /// Creates a dynamic external port assignment (e.g. SEL, or PW protocol).
        /// </summary>
        /// <param name="blockNumber">The number of the block.</param>
        /// <param name="portNumber">The number of the port.</param>
        /// <param name="portType">The type of port (I/O, Virtual Bit, etc.).</param>
        public Assignment(int blockNumber, int portNumber, PortType portType) {
            _domain = null;
            _type = AssignmentType.Port;
            _dataType = IODataType.Int;
            _blockNumber = blockNumber;
            _blockName = string.Empty;
            _blockVersion = -1;
            _portNumber = portNumber;
            _portType = portType;
            _portName = string.Empty;
            _portNameShort = string.Empty;
            _context = null;
            _numericValue = null;
            _dirtyFlag = false;
        }

        /// <summary>
        /// Creates a dynamic external port assignment (e.g. SEL, or PW protocol).
        /// </summary>
        /// <param name="blockName">The name of a non-implicit block.</param>
        /// <param name="portNumber">The number of the port.</param>
        /// <param name="portType">The type of port (I/O, Virtual Bit, etc.).</param>
        public Assignment(string blockName, int portNumber, PortType portType) {
            _domain = null;
            _type = AssignmentType.Port;
            _dataType = IODataType.Int;
            _blockNumber = -1;
            _blockName = blockName;
            _blockVersion = -1;
            _portNumber = portNumber;
            _portType = portType;
            _portName = string.Empty;
            _portNameShort = string.Empty;
            _context = null;
            _numericValue = null;
            _dirtyFlag = false;
        }

        /// <summary>
        /// Creates an instance of an implicit constant.
        /// </summary>
        /// <param name="value">The value to create the numeric value object from.</param>
        /// <param name="dataType">The data type of the constant</param>
        /// <param name="displayType">The display format for the constant value.</param>
        public Assignment(string value, IODataType dataType, NumberBaseType displayType) {
            _type = AssignmentType.Constant;
            _value = value;
            _displayType = displayType;
            _dataType = dataType;
            _portName = string.Empty;
            _portNameShort = string.Empty;
            _context = null;
            _numericValue = null;
            _dirtyFlag = false;
        }

        /// <summary>
        /// Creates a new dynamic assignment from the specified assignment.
        /// </summary>
        /// <param name="copy">The port to copy</param>
        public Assignment(Assignment copy) {
            _portName = string.Empty;
            _portNameShort = string.Empty;
            _type = copy._type;
            _dirtyFlag = copy._dirtyFlag;
            _displayType = copy._displayType;
            _dataType = copy._dataType;
            _portName = copy._portName;
            _portNameShort = copy._portNameShort;

            switch (_type) {
                // if we're a port then set the port info
                case AssignmentType.Port:
                    _blockName = copy._blockName;
                    _blockNumber = copy._blockNumber;
                    _blockVersion = copy._blockVersion;
                    _portNumber = copy._portNumber;
                    _portType = copy._portType;
                    break;
                // otherwise, we're editable, so set that
                default:
                    _value = copy._value;
                    break;
            }
            // if we have a numeric value, create a wrapper around another one.
            if (copy.Value != null) {
                _numericValue = new NumericValue(copy.Value);
            }
            // if there is a context, copy that too.
            ContextFlags flags = copy._context;
            if (flags != null) {
                _context = new ContextFlags(flags);
            }
        }

        #endregion

        #region Fields =====================================================================


        private IDomain _domain;
        private AssignmentType _type;
        private string _value;
        private NumberBaseType _displayType;
        private IODataType _dataType;
        private int _blockNumber;
        private string _blockName;
        private int _blockVersion;
        private int _portNumber;
        private PortType _portType;
        private string _portName;
        private string _portNameShort;
        private unsafe CProgramBlockInput* _input;
        private ContextFlags _context;
        private NumericValue _numericValue;
        private bool _dirtyFlag;

        #endregion

        #region Methods ====================================================================

        /// <summary>
        /// Updates this dynamic assignment to use a different block number and port number.
        /// </summary>
        /// <param name="blockNumber">The number of the block.</param>
        /// <param name="portNumber">The number of the port.</param>
        /// <param name="portType">The type of the port.</param>
        public void Update(int blockNumber, int portNumber, PortType portType) {
            _blockName = string.Empty;
            _blockNumber = blockNumber;
            _portNumber = portNumber;
            _portType = portType;
            _type = AssignmentType.Port;
            
            ((IDisposable)_numericValue)?.Dispose();
            (_context as IDisposable)?.Dispose();
            _numericValue = null;
            _context = null;

            _dirtyFlag = true;
        }

        /// <summary>
        /// Updates this dynamic assignment to use a different block name and port number.
        /// </summary>
        /// <param name="blockName">The name of the block.</param>
        /// <param name="portNumber">The number of the port.</param>
        /// <param name="portType">The type of the port.</param>
        public void Update(string blockName, int portNumber, PortType portType) {
            _blockName = blockName;
            _blockNumber = -1;
            _portNumber = portNumber;
            _portType = portType;
            _type = AssignmentType.Port;
            
            ((IDisposable)_numericValue)?.Dispose();
            (_context as IDisposable)?.Dispose();
            _numericValue = null;
            _context = null;

            _dirtyFlag = true;
        }

        /// <summary>
        /// Updates this dynamic assignment to use a different value and display type.
        /// </summary>
        /// <param name="value">The new value.</param>
        /// <param name="displayType">The new display type.</param>
        public void Update(string value, NumberBaseType displayType) {
            _value = value;
            _displayType = displayType;
            _type = AssignmentType.Constant;
            _numericValue?.SetValue(value, displayType);

            _dirtyFlag = true;
        }

        private unsafe void Cleanup() {
            IDisposable context = _context as IDisposable;
            if (context != null) {
                context.Dispose();
            }
            if (_numericValue != null) {
                ((IDisposable)_numericValue).Dispose();
            }
            _domain = null;
            _input = null;
        }

        #endregion
        
        #region Properties =================================================================

        internal IODataType DataType {
            get { return _dataType; }
        }

        internal ContextFlags Context {
            get { return _context; }
        }

        /// <summary>
        /// Gets the type of this dynamic assignment.
        /// </summary>
        public AssignmentType Type { 
            get { return _type; } 
        }

        /// <summary>
        /// Gets the name of the block that this dynamic assignment points to.
        /// </summary>
        public string BlockName { 
            get { return _blockName; }
        }

        /// <summary>
        /// Gets the block number of this instance.
        /// </summary>
        public int BlockNumber { 
            get { return _blockNumber; } 
        }

        /// <summary>
        /// Gets the version of the block, 0 if the block isn't defined by
        /// a data file, -1 if the version is unavailable.
        /// </summary>
        public int BlockVersion {
            get { return _blockVersion; }
        }

        /// <summary>
        /// Gets the port number of this instance.
        /// </summary>
        public int PortNumber { 
            get { return _portNumber; } 
        }

        /// <summary>
        /// Gets the type (function) of the port (e.g. IO, virtual bit, virtual output, etc.).
        /// </summary>
        public PortType PortType { 
            get { return _portType; } 
        }

        /// <summary>
        /// Gets the string that represents the value of this assignment, or it's port name.
        /// </summary>
        public string StringValue { 
            get { return _value; } 
        }

        /// <summary>
        /// Gets a boolean flag indicating whether this dynamic assignment is dirty 
        /// (e.g. an editor should call BESTCOMSPro to save changes. This flag becomes 
        /// true after any call to "update" and settings a display type.
        /// </summary>
        public bool IsDirty {
            get { return _dirtyFlag; }
        }

        /// <summary>
        /// Gets the indexer for the dynamic Port Assignment. If the string representation
        /// of this instance ever changes, the indexers will reflect those changes. Strings
        /// are "fixed up" when this instance is reconnected or reconfigured.
        /// </summary>
        /// <param name="shortForm">True to get the short (truncated) version of the port name, false for the full name.</param>
        /// <returns>The full or truncated (short) form of the current port name.</returns>
        public string this[[MarshalAs(UnmanagedType.U1)]bool shortForm] {
            get { return shortForm ? _portNameShort : _portName; }
        }

        /// <summary>
        /// Gets the full form of the current port name.
        /// </summary>
        public string PortName {
            get { return _portName; }
        }

        /// <summary>
        /// Gets/Sets the current display mode of the numeric value represented by this instance.
        /// </summary>
        public NumberBaseType DisplayType {
            get { return _displayType; }
            set {
                _displayType = value;
                if (_numericValue != null) {
                    _numericValue.Context.DisplayBase = value;
                }
                _dirtyFlag = true;
            }
        }

        #endregion

        private void OnDisposing() {
            Cleanup();
        }

        private void OnFinalizing() {
            Cleanup();
        }
        
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                this.OnDisposing();
                return;
            }
            OnFinalizing();

        }
        public void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
