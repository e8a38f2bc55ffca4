using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of BlockIO: names, per-configuration descriptions and display settings of the
    /// port, read from the engine's port model.
    /// </summary>
    public partial class BlockIO
    {
        private unsafe NativePort Model { get { return NativeHeap.Get<NativePort>(pInner); } }

        /// <summary>The domain the port belongs to, under the name the port classes use.</summary>
        protected Domain Domain { get { return (Domain)_domain; } }

        public virtual string Name { get { return Model.Name; } }

        public virtual string ShortName { get { return Model.ShortName; } }

        public virtual string EZName
        {
            get { return Model.EZName; }
            set { Model.EZName = value ?? string.Empty; }
        }

        public virtual string Properties
        {
            get { return string.Format("{0} ({1}, {2})", Name, _type, DataTypeString); }
        }

        public virtual string DataTypeString { get { return DataType.ToString(); } }

        public virtual string FormattedDataType { get { return string.Format("[{0}]", DataTypeString); } }

        public virtual bool IsVisible() { return _block == null || _block.IsVisible(); }

        public virtual string get_UserDescription(ConfigType type) { return Model.State(type).UserDescription; }

        public virtual unsafe void set_UserDescription(ConfigType type, string value)
        {
            Model.State(type).UserDescription = value ?? string.Empty;
            Module1.AdminDocSetModifiedFlag(this._domain.GetDocument(), 1);
        }

        public virtual string get_Initials(ConfigType config) { return Model.State(config).Initials; }

        /// <summary>The RAM configuration shows in the base set for it, every other in the port's default.</summary>
        public virtual unsafe NumberBaseType get_DisplayBase(ConfigType type)
        {
            int value = *(int*)((IntPtr)this.pInner + (type == ConfigType.Online ? 52 : 56));
            return (NumberBaseType)(short)value;
        }

        public virtual unsafe EngineeringUnits get_EngineerUnits(ConfigType type)
        {
            return new EngineeringUnits((CEngineerUnits*)((byte*)this.pInner + 128));
        }

        public virtual List<ILink> get_Links(ConfigType type) { return AssignmentLinks(type); }

        /// <summary>Finds the port by the start of its name, then as by number.</summary>
        internal BlockIO(IDomain domain, IBlock block, PortType type, string partialPortName)
            : this(domain, block, type, PortNumberOf(block, type, partialPortName))
        {
        }

        private static unsafe int PortNumberOf(IBlock block, PortType type, string partialPortName)
        {
            NativeBlock model = NativeHeap.Get<NativeBlock>(((Block)block).WrappedBlock);
            NativePort port = (type == PortType.Output ? model.Outputs : model.Inputs)
                .Find(p => p.Name.StartsWith(partialPortName ?? string.Empty, StringComparison.OrdinalIgnoreCase));
            return port == null ? -1 : port.Number;
        }

        /// <summary>
        /// The port's value in a configuration. In the running (RAM) configuration it is the value
        /// last read from the device (the CNumberIO at 72, which the read jobs fill); otherwise
        /// the constant the input is assigned, or the running value of the output it follows.
        /// </summary>
        public virtual unsafe NumericValue get_Value(ConfigType type, bool showEngineerUnits)
        {
            NumericContext context = new NumericContext(Context);
            context.Configuration = type;
            context.ShowEngineeringUnits = showEngineerUnits;
            PortState state = Model.State(type);
            if (type == ConfigType.RAM || this.Type == PortType.Output || !state.Assigned)
            {
                return new NumericValue((byte*)this.pInner + 72, DataType, context);
            }
            if (state.SourceBlock >= 0)
            {
                NativeBlock source = Model.Block.Doc.FindBlock(state.SourceBlock);
                NativePort output = source == null ? null : source.Port(state.SourcePort, PortType.Output);
                if (output != null) return new NumericValue((byte*)output.Ptr + 72, DataType, context);
            }
            NumericValue value = new NumericValue();
            value.DataType = DataType;
            *value.WrappedValue = DataType == IODataType.Float ? new CNumberIO(state.FloatValue) : new CNumberIO(state.IntValue);
            return value;
        }

        /// <summary>
        /// Assigns the input in a configuration: to another block's output, to a constant, or to
        /// nothing. A change of the File configuration marks the document modified; one of the RAM
        /// or Flash configuration is sent to the connected device.
        /// </summary>
        public virtual unsafe bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings, bool sendNotification, bool ignoreDynamicAssgnmtWarning)
        {
            if (this.Type == PortType.Output || assignment == null) return false;
            PortState state = Model.State(config);
            switch (assignment.Type)
            {
                case AssignmentType.Port:
                    NativeBlock source = assignment.BlockNumber >= 0
                        ? Model.Block.Doc.FindBlock(assignment.BlockNumber)
                        : Model.Block.Doc.FindBlock(assignment.BlockName);
                    if (source == null || source.Port(assignment.PortNumber, PortType.Output) == null) return false;
                    state.Assigned = true;
                    state.SourceBlock = source.Number;
                    state.SourcePort = assignment.PortNumber;
                    break;
                case AssignmentType.Constant:
                    NumericValue value = new NumericValue();
                    value.DataType = DataType;
                    value.SetValue(assignment.StringValue, assignment.DisplayType);
                    state.Assigned = true;
                    state.SourceBlock = state.SourcePort = -1;
                    state.IntValue = value.IntegerValue;
                    state.FloatValue = value.FloatValue;
                    value.Dispose();
                    break;
                default:
                    state.Assigned = false;
                    state.SourceBlock = state.SourcePort = -1;
                    break;
            }
            if (config == ConfigType.File) Module1.AdminDocSetModifiedFlag(this._domain.GetDocument(), 1);
            else if (!Model.Block.Doc.Send(config)) return false;
            if (sendNotification) ((Domain)this._domain).NotifyPortAssignmentChanged(Model.Block.Name, Name);
            return true;
        }

        /// <summary>Assigns logic true (1), logic false (0) or zero.</summary>
        internal virtual void AssignFixedValue(FixedAssignmentTypes type, ConfigType config)
        {
            string value = type == FixedAssignmentTypes.LogicTrue ? "1" : "0";
            UpdateAssignment(new Assignment(value, DataType, NumberBaseType.Decimal), config);
        }

        /// <summary>Assigns the input to an output of the named block.</summary>
        bool SetAssignment(string blockName, int portNumber, ConfigType config, bool sendNotification, bool ignoreWarnings)
        {
            return UpdateAssignment(new Assignment(blockName, portNumber, PortType.Output), config, ignoreWarnings, sendNotification, false);
        }

        /// <summary>Shows or hides a link in the diagram of the configuration.</summary>
        protected virtual void ToggleLinkVisibility(ConfigType type, ILink link)
        {
            Link diagramLink = link as Link;
            if (diagramLink != null) diagramLink.Visible = !diagramLink.Visible;
        }
    }
}
