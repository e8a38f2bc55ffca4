using System.Globalization;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of Assignment: the assignment an input holds in a configuration, read from the
    /// engine's port model, and its value.
    /// </summary>
    public partial class Assignment
    {
        internal unsafe Assignment(IDomain domain, CProgramBlockInput* input, ContextFlags context)
        {
            _domain = domain;
            _context = new ContextFlags(context);
            _portName = string.Empty;
            _portNameShort = string.Empty;
            _blockName = string.Empty;
            _blockNumber = -1;
            _blockVersion = -1;
            _dataType = (IODataType)(short)*(int*)((byte*)input + 36);
            _displayType = (NumberBaseType)(short)*(int*)((byte*)input + 56);

            // Every input's assignment carries a value (0 until a constant is set), which the
            // editors read and Update sets.
            _numericValue = new NumericValue();
            _numericValue.DataType = _dataType;

            NativePort port = NativeHeap.Get<NativePort>(input);
            PortState state = port.State(context.Configuration);
            if (!state.Assigned)
            {
                _type = AssignmentType.NotAssigned;
            }
            else if (state.SourceBlock >= 0)
            {
                _type = AssignmentType.Port;
                _blockNumber = state.SourceBlock;
                _portNumber = state.SourcePort;
                _portType = PortType.Output;
                NativeBlock source = port.Block.Doc.FindBlock(state.SourceBlock);
                if (source != null)
                {
                    _blockName = source.Name;
                    NativePort output = source.Port(state.SourcePort, PortType.Output);
                    if (output != null)
                    {
                        _portName = output.Name;
                        _portNameShort = output.ShortName;
                    }
                }
            }
            else
            {
                _type = AssignmentType.Constant;
                _value = _dataType == IODataType.Float
                    ? state.FloatValue.ToString(CultureInfo.InvariantCulture)
                    : state.IntValue.ToString(CultureInfo.InvariantCulture);
                _numericValue.SetValue(_value, NumberBaseType.Decimal);
            }
            _dirtyFlag = false;
        }

        /// <summary>The value of a constant assignment; 0 for a port or no assignment.</summary>
        public NumericValue Value
        {
            get { return _numericValue; }
        }
    }
}
