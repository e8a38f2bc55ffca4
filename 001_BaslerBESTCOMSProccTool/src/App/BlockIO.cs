/*
 * Wraps a native program-block port, reached through the raw pointer pInner, as a managed input,
 * settable or output port. Native fields are read and written directly at fixed byte offsets from
 * that pointer, and calls into Module1 cover assignment queries and changes. Most members that
 * take no configuration read it from the lazily created _context, which may be copied from another
 * port, copied from the owning block or built fresh. Target-configuration values are refreshed
 * from the device through a cached ReadPortsTask before they are read. Cleanup drops every
 * reference when the port is disposed or finalized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using System.Diagnostics;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Jobs;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Base class for the input and output ports of a block. 
    /// </summary>
    [DebuggerDisplay("Port = {Name}:{IONumber}, Context = {Configuration}")]
    public unsafe abstract partial class BlockIO : IBlockIO, IDisposable
    {
        #region Fields

        /// <summary>
        /// Reference to the block.
        /// </summary>
        IBlock _block = null;

        /// <summary>
        /// Reference to the read ports task
        /// </summary>
        Basler.BESTCOMSPro.ccTool.Jobs.ReadPortsTask _readPortsTask = null;

        /// <summary>
        /// My internal pointer to a program block IO
        /// </summary>
        protected CProgramBlockIO* pInner;

        /// <summary>
        /// Reference to the domain.
        /// </summary>
        protected IDomain _domain;

        /// <summary>
        /// Port type
        /// </summary>
        protected PortType _type;

        /// <summary>
        /// Points to list of logic links
        /// </summary>
        protected List<ILink> _links;

        /// <summary>
        /// Holds port state
        /// </summary>
        protected ContextFlags _context;

        /// <summary>
        /// Used to provide access to the user definitions collection.
        /// </summary>
        protected UserDefinitionsList _userDefsList;

        protected bool _assignmentChanged;

        private static string SIGIN_BLOCK = "SIGIN";
        private static string SIGIN_FALSE = "SIGIN_LOGICFALSE";
        private static string SIGIN_TRUE = "SIGIN_LOGICTRUE";
        private static string SIGIN_ZERO = "SIGIN_ZERO";

        #endregion

        #region Constructors

        /// <summary>
        /// Copy constructor: the new port shares the source's native pointer and owning block, but
        /// gets its own copy of the source's context flags.
        /// </summary>
        internal BlockIO(BlockIO port, IDomain domain)
        {
            this._block = port.ParentBlock;
            this._domain = domain;
            this._type = port.Type;
            // The source port is given a default context if it has none, so that there is always
            // something to copy; this changes the source object.
            if (port._context == null) port._context = new ContextFlags();
            this._context = new ContextFlags(port._context);
            this.pInner = port.pInner;

            // Initialize must run after pInner is assigned because it dereferences the pointer for
            // input ports.
            Initialize();
        }

        /// <summary>
        /// The finalizer runs the same Cleanup as an explicit Dispose, since Dispose(bool) takes
        /// the same path either way.
        /// </summary>
        ~BlockIO()
        {
            this.Dispose(false);
        }

        /// <summary>
        /// Cleanup disposes the owned managed helpers and nulls every field; a second call finds
        /// the fields null and disposes nothing again.
        /// </summary>
        private void Cleanup()
        {
            if (_context != null)
            {
                _context.Dispose();
            }

            _context = null;

            if (_links != null)
            {
                _links.Clear();
            }

            _links = null;

            if (_userDefsList != null)
            {
                _userDefsList.Dispose();
            }

            _userDefsList = null;

            if (_readPortsTask != null)
            {
                _readPortsTask.Dispose();
            }

            _readPortsTask = null;

            this._block = null;
            this._domain = null;
            // Only the reference to the native IO is dropped here; no native memory is released.
            this.pInner = null;
        }

        /// <summary>
        /// Shared by every constructor to normalise the port type and reset the link list and
        /// helper fields.
        /// </summary>
        private void Initialize()
        {
            // An input whose native int at offset 44 is nonzero is promoted to Settable; this is
            // the same field that IsParameterType reads.
            if (this._type == PortType.Input && *(int*)((IntPtr)this.pInner + 44) != 0)
            {
                this._type = PortType.Settable;
            }

            // Each construction starts with an empty link list, including the copy constructor, so
            // links are never copied from the source port.
            this._links = new List<ILink>();
            this._readPortsTask = null;
            this._userDefsList = null;
        }

        /// <summary>
        /// Resolves the native IO from the owning block by port number. The block must be a Block,
        /// or the casts throw InvalidCastException.
        /// </summary>
        internal BlockIO(IDomain domain, IBlock block, PortType type, int portNumber)
        {
            this._block = block;
            this._domain = domain;
            this._type = type;
            this._links = null;
            this._userDefsList = null;

            // The port starts with a copy of the owning block's context, so it inherits that
            // block's configuration and display flags.
            this._context = new ContextFlags(((Block)this._block).Context);

            // Input and Settable both use the input getter. For any other PortType, pInner is left
            // unset.
            switch (this._type)
            {
                case PortType.Input:
                case PortType.Settable:
                    this.pInner = (CProgramBlockIO*)Module1.ProgramBlockGetInput(((Block)this._block).WrappedBlock, portNumber);
                    break;
                case PortType.Output:
                    this.pInner = (CProgramBlockIO*)Module1.ProgramBlockGetOutput(((Block)this._block).WrappedBlock, portNumber);
                    break;
            }

            this.Initialize();
        }

        internal BlockIO(CProgramBlockIO* ptr, IDomain domain, IBlock block, PortType type, ContextFlags context)
        {
            this._block = block;
            this.pInner = ptr;
            this._domain = domain;
            this._type = type;
            this._userDefsList = null;

            // The supplied context is copied rather than stored, so later changes to the caller's
            // flags do not reach this port.
            this._context = new ContextFlags(context);

            this.Initialize();
        }

        internal BlockIO(CProgramBlockIO* ptr, IDomain domain, IBlock block, ConfigType config, PortType type)
        {
            this._block = block;
            this.pInner = ptr;
            this._domain = domain;
            this._type = type;
            this._context = null;
            this._userDefsList = null;

            if (this._context == null)
            {
                this._context = new ContextFlags();
            }

            // A fresh context is created and only its configuration is set from config; every
            // other flag keeps its default.
            this._context.Configuration = config;

            this.Initialize();
        }

        internal BlockIO(CProgramBlockIO* ptr, IDomain domain, IBlock block, PortType type)
        {
            this._block = block;
            this.pInner = ptr;
            this._domain = domain;
            this._type = type;
            this._context = null;
            this._userDefsList = null;

            if (this._context == null)
            {
                this._context = new ContextFlags();
            }

            // Same as the previous constructor, but the configuration is fixed to Online.
            this._context.Configuration = ConfigType.Online;

            this.Initialize();
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Provides direct access to the wrapped IO object
        /// </summary>
        internal CProgramBlockIO* WrappedIO
        {
            get
            {
                return this.pInner;
            }
        }

        /// <summary>
        /// Lazily recreates the context, so reading it after Cleanup yields new default flags
        /// instead of null.
        /// </summary>
        internal ContextFlags Context
        {
            get
            {
                if (this._context == null)
                {
                    this._context = new ContextFlags();
                }

                return this._context;
            }
        }

        /// <summary>
        /// Reads the configuration through the same lazy creation, so a port without a context
        /// reports the default configuration.
        /// </summary>
        internal ConfigType Configuration
        {
            get
            {
                if (this._context == null)
                {
                    this._context = new ContextFlags();
                }

                return this._context.Configuration;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Only input-like ports have a native assignment to clear; output ports ignore the call.
        /// </summary>
        internal void ClearAssignment(ConfigType config)
        {
            switch (this._type)
            {
                case PortType.Input:
                case PortType.Settable:
                    // The managed ConfigType is cast straight to the native
                    // ConfigurationTypeLegacy, which depends on the two enums having matching
                    // numeric values.
                    Module1.ProgramBlockInputClearAssignment((CProgramBlockInput*)this.pInner, (ConfigurationTypeLegacy)config);
                    return;
                default:
                    return;
            }
        }

        /// <summary>
        /// Gets the wrapped domain object
        /// </summary>
        /// <returns>Wrapped domain object</returns>
        internal IDomain GetDomain()
        {
            return this._domain;
        }

        /// <summary>
        /// Combines the requested configuration with the port's stored ShowEngineeringUnits flag
        /// and forwards both to the two-argument get_Value.
        /// </summary>
        public virtual NumericValue get_Value(ConfigType type)
        {
            if (this._context == null) this._context = new ContextFlags();
            return this.get_Value(type, this._context.ShowEngineeringUnits);
        }

        /// <summary>
        /// Gets a numeric value. Return is a double, and bool values may be indicated by 0 or 1 on return.
        /// </summary>
        /// <returns>NumericValue</returns>
        public virtual NumericValue Value
        {
            // Uses both the configuration and the engineering-units flag from the port's own
            // context.
            get
            {
                if (this._context == null) this._context = new ContextFlags();
                if (this._context == null) this._context = new ContextFlags();
                return this.get_Value(this._context.Configuration, this._context.ShowEngineeringUnits);
            }
        }

        /// <summary>
        /// Gets the IPort used by the this.
        /// </summary>
        /// <returns>A Port object</returns>
        public virtual IPort Port
        {
            // Each access builds a new Port wrapper around this object and its parent block.
            get
            {
                return new Port(this.ParentBlock, this);
            }
        }

        /// <summary>
        /// Returns the block that owns this.
        /// </summary>
        /// <returns>A reference to the owning block.</returns>
        public virtual IBlock ParentBlock
        {
            get
            {
                return this._block;
            }
        }

        /// <summary>
        /// Gets the type of port represented by this object.
        /// </summary>
        public virtual PortType Type
        {
            get
            {
                return this._type;
            }
        }

        /// <summary>
        /// Both accessors forward the current context configuration to the configuration-specific
        /// get_/set_UserDescription.
        /// </summary>
        public virtual string UserDescription
        {
            get
            {
                if (this._context == null)
                {
                    this._context = new ContextFlags();
                }

                return this.get_UserDescription(this._context.Configuration);
            }
            set
            {
                if (this._context == null)
                {
                    this._context = new ContextFlags();
                }

                this.set_UserDescription(this._context.Configuration, value);
            }
        }

        public virtual byte IONumber
        {
            get
            {
                // The IO number is the single byte at offset 32 of the native structure.
                return *(byte*)((IntPtr)this.pInner + 32);
            }
        }

        public virtual IODataType DataType
        {
            get
            {
                // The native int at offset 36 is truncated to 16 bits before the cast to
                // IODataType.
                return (IODataType)(short)*(int*)((IntPtr)this.pInner + 36);
            }
        }

        public virtual NumberBaseType DisplayBase
        {
            set
            {
                if (this._context == null) this._context = new ContextFlags();
                this.set_DisplayBase(this._context.Configuration, value);
            }
            get
            {
                if (this._context == null) this._context = new ContextFlags();
                return this.get_DisplayBase(this._context.Configuration);
            }
        }

        /// <summary>
        /// The same native field at offset 52 is written whatever config is; only an Online change
        /// marks the domain's document as modified.
        /// </summary>
        public virtual void set_DisplayBase(ConfigType config, NumberBaseType @base)
        {
            *(int*)((IntPtr)this.pInner + 52) = (int)@base;
            if (config == ConfigType.Online)
            {
                Module1.AdminDocSetModifiedFlag(this._domain.GetDocument(), 1);
            }
        }

        public virtual NumberBaseType DefaultDisplayBase
        {
            get
            {
                // Read from offset 56 and truncated to 16 bits; the setter always marks the
                // document as modified.
                return (NumberBaseType)(short)*(int*)((IntPtr)this.pInner + 56);
            }
            set
            {
                *(int*)((IntPtr)this.pInner + 56) = (int)value;
                Module1.AdminDocSetModifiedFlag(this._domain.GetDocument(), 1);
            }
        }

        public virtual DisplaySymbolType DisplaySymbol
        {
            get
            {
                // Stored as a full int at offset 196 with no truncation, and every write marks the
                // document as modified.
                return (DisplaySymbolType)(*(int*)((IntPtr)this.pInner + 196));
            }
            set
            {
                *(int*)((IntPtr)this.pInner + 196) = (int)value;
                Module1.AdminDocSetModifiedFlag(this._domain.GetDocument(), 1);
            }
        }

        /// <summary>
        /// Forwards the current context configuration to get_EngineerUnits.
        /// </summary>
        public virtual EngineeringUnits EngineerUnits
        {
            get
            {
                if (this._context == null) this._context = new ContextFlags();
                return this.get_EngineerUnits(this._context.Configuration);
            }
        }

        /// <summary>
        /// Returns whatever Target value is already held, without reading the device;
        /// GetCurrentValue(ConfigType.Target) refreshes it first.
        /// </summary>
        public virtual NumericValue RamValue
        {
            get
            {
                return this.get_Value(ConfigType.Target);
            }
        }

        public virtual uint RamValueAddress
        {
            get
            {
                // The native int at offset 68 is reinterpreted as unsigned, so a negative stored
                // value becomes a large address.
                return (uint)*(int*)((IntPtr)this.pInner + 68);
            }
        }

        /// <summary>
        /// Gives access to the user definitions.
        /// </summary>
        public virtual UserDefinitionsList UserDefinitions
        {
            // Each access builds a new list over the word array at offset 176. The instance is not
            // stored in _userDefsList, so Cleanup does not dispose it.
            get
            {
                CProgramBlockIO* ptrWrapped = this.pInner;
                return new UserDefinitionsList(this._domain, ptrWrapped, (CWordArray*)((IntPtr)ptrWrapped + 176));
            }
        }

        public virtual string Initials
        {
            get
            {
                if (this._context == null) this._context = new ContextFlags();
                return this.get_Initials(this._context.Configuration);
            }
        }

        public virtual bool RamValueRefreshState
        {
            get
            {
                // Any nonzero int at offset 200 reads as true. The setter writes 1 or 0 and marks
                // the document as modified.
                return Convert.ToBoolean(*(int*)((IntPtr)this.pInner + 200));
            }
            set
            {
                *(int*)((IntPtr)this.pInner + 200) = value ? 1 : 0;
                Module1.AdminDocSetModifiedFlag(this._domain.GetDocument(), 1);
            }
        }

        /// <summary>
        /// Output ports carry no assignment, so they return null. Input and settable ports get an
        /// Assignment built over the native input.
        /// </summary>
        protected Assignment get_Assignment(ConfigType config, bool showEngineerUnits)
        {
            ContextFlags context = null;

            if (this.Type == PortType.Output)
            {
                return null;
            }

            if (this._context == null)
            {
                this._context = new ContextFlags();
            }

            // The requested configuration applies only to the copy below, not to the port's own
            // context.

            Assignment result;
            try
            {
                // The copy takes config and showEngineerUnits, for example Target with units on,
                // while this port's own context stays unchanged.
                context = new ContextFlags(this.Context);
                context.Configuration = config;
                context.ShowEngineeringUnits = showEngineerUnits;
                result = new Assignment(this._domain, (CProgramBlockInput*)this.pInner, context);
            }

            finally
            {
                // The temporary context is disposed once the Assignment has been built, and also
                // when construction throws.
                if (context != null)
                {
                    ((IDisposable)context).Dispose();
                }
            }

            return result;
        }

        /// <summary>
        /// Uses the requested configuration together with the port's stored engineering-units flag.
        /// </summary>
        public Assignment get_Assignment(ConfigType config)
        {
            if (this._context == null) this._context = new ContextFlags();
            return this.get_Assignment(config, this._context.ShowEngineeringUnits);
        }

        /// <summary>
        /// Gets the current assignment.
        /// </summary>
        public Assignment Assignment
        {
            get
            {
                if (this._context == null) this._context = new ContextFlags();
                if(this._context == null)
                    this._context = new ContextFlags();
                return get_Assignment(this._context.Configuration, this._context.ShowEngineeringUnits);
            }
        }

        /// <summary>
        /// Any nonzero int at offset 40 means a constant-type port.
        /// </summary>
        public virtual bool IsConstantType()
        {
            return Convert.ToBoolean(*(int*)((IntPtr)this.pInner + 40));
        }

        /// <summary>
        /// Reads offset 44, the same flag that makes Initialize turn an Input into a Settable.
        /// </summary>
        public virtual bool IsParameterType()
        {
            return Convert.ToBoolean(*(int*)((IntPtr)this.pInner + 44));
        }

        /// <summary>
        /// Input-like ports ask the native layer, passing two zero extra arguments. Outputs are
        /// always treated as assigned, and any other type as unassigned.
        /// </summary>
        public virtual bool IsAssigned(ConfigType config)
        {
            switch (this._type)
            {
                case PortType.Input:
                case PortType.Settable:
                    return Convert.ToBoolean(Module1.ProgramBlockInputIsAssigned((CProgramBlockInput*)this.pInner, (ConfigurationTypeLegacy)config, 0, 0));
                case PortType.Output:
                    return true;
                default:
                    return false;
            }
        }

        public virtual bool IsAssigned()
        {
            if (this._context == null) this._context = new ContextFlags();
            return this.IsAssigned(this._context.Configuration);
        }

        /// <summary>
        /// Same dispatch as IsAssigned, but it queries the native connection state; outputs always
        /// report visible.
        /// </summary>
        public virtual bool IsConnectionVisible(ConfigType config)
        {
            switch (this._type)
            {
                case PortType.Input:
                case PortType.Settable:
                    return Convert.ToBoolean(Module1.ProgramBlockInputIsConnected((CProgramBlockInput*)this.pInner, (ConfigurationTypeLegacy)config));
                case PortType.Output:
                    return true;
                default:
                    return false;
            }
        }

        public virtual bool IsConnectionVisible()
        {
            if (this._context == null) this._context = new ContextFlags();
            return this.IsConnectionVisible(this._context.Configuration);
        }

        /// <summary>
        /// Gets the list of logic links for the given configuration
        /// </summary>
        virtual public List<ILink> this[ConfigType type]
        {
            // Delegates to get_Links for the requested configuration.
            get { return get_Links(type); }
        }

        /// <summary>
        /// Gets the list of logic links to this port.
        /// </summary>
        /// <returns>A list of links</returns>
        public virtual List<ILink> Links
        {
            // Returns the links for the port's current context configuration.
            get
            {
                if (this._context == null) this._context = new ContextFlags();
                return this[this._context.Configuration];
            }
        }

        /// <summary>
        /// Both ShowLink and HideLink go through ToggleLinkVisibility, so the effect depends on the
        /// link's current state rather than on which method is called.
        /// </summary>
        public virtual void ShowLink(ConfigType type, ILink link)
        {
            ToggleLinkVisibility(type, link);
        }

        /// <summary>
        /// Picks the first link from the current configuration's list, but passes the given type
        /// on; with no links it does nothing.
        /// </summary>
        public virtual void ShowLink(ConfigType type)
        {
            if (this.Links.Count > 0)
            {
                ShowLink(type, this.Links[0]);
            }
        }

        /// <summary>
        /// Same path as ShowLink: the link is toggled through ToggleLinkVisibility.
        /// </summary>
        public virtual void HideLink(ConfigType type, ILink link)
        {
            ToggleLinkVisibility(type, link);
        }

        public virtual void HideLink(ConfigType type)
        {
            if (this.Links.Count > 0)
            {
                this.HideLink(type, this.Links[0]);
            }
        }

        /// <summary>
        /// Sends an assignment-change notification unless the context disables it. For example, the
        /// one-argument overload reaches this one as (assignment, current configuration, false,
        /// false).
        /// </summary>
        public virtual bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings, bool ignoreDynamicAssgnmtWarning)
        {
            if (this._context == null) this._context = new ContextFlags();
            return this.UpdateAssignment(assignment, config, ignoreWarnings, !this._context.DisableAssignmentChangeNotification, ignoreDynamicAssgnmtWarning);
        }

        /// <summary>
        /// Defaults ignoreDynamicAssgnmtWarning to false.
        /// </summary>
        public virtual bool UpdateAssignment(Assignment assignment, ConfigType config, bool ignoreWarnings)
        {
            return this.UpdateAssignment(assignment, config, ignoreWarnings, false);
        }

        public virtual bool UpdateAssignment(Assignment assignment, ConfigType config)
        {
            return this.UpdateAssignment(assignment, config, false);
        }

        public virtual bool UpdateAssignment(Assignment assignment)
        {
            if (this._context == null) this._context = new ContextFlags();
            return this.UpdateAssignment(assignment, this._context.Configuration);
        }

        /// <summary>
        /// Types 0, 2 and 3 return true. For example, 1 fails at typeNumber &lt;= 1, 4 fails at
        /// &gt; 3, and negative values also return false.
        /// </summary>
        public static bool Is16BitDataType(IODataType dataType)
        {
            int typeNumber = (int)dataType;
            bool result;
            if (typeNumber != 0)
            {
                if (typeNumber <= 1 || typeNumber > 3)
                {
                    result = false;
                    return result;
                }
            }
            result = true;
            return result;
        }

        /// <summary>
        /// Reads DataType from the native field and accepts the same set 0, 2 and 3 as the static
        /// overload.
        /// </summary>
        public virtual bool Is16BitDataType()
        {
            switch ((short)this.DataType)
            {
                case 0:
                case 2:
                case 3:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// The exact complement of Is16BitDataType: for example, 1 and 4 give true, 0 and 3 give
        /// false, and negative values give true.
        /// </summary>
        public static bool Is32BitDataType(IODataType dataType)
        {
            int typeNumber = (int)dataType;
            int result;
            if (typeNumber != 0)
            {
                if (typeNumber <= 1 || typeNumber > 3)
                {
                    result = 1;
                    return result != 0;
                }
            }
            result = 0;
            return result != 0;
        }

        /// <summary>
        /// True for every type outside 0, 2 and 3, matching the static overload.
        /// </summary>
        public virtual bool Is32BitDataType()
        {
            switch ((short)this.DataType)
            {
                case 0:
                case 2:
                case 3:
                    return false;
                default:
                    return true;
            }
        }

        /// <summary>
        /// Each fixed-value assignment (logic true, logic false, zero) goes through
        /// AssignFixedValue; the parameterless overloads use the context's configuration.
        /// </summary>
        public virtual void AssignLogicTrue(ConfigType config)
        {
            this.AssignFixedValue(FixedAssignmentTypes.LogicTrue, config);
        }

        public virtual void AssignLogicTrue()
        {
            if(this._context == null) this._context = new ContextFlags();
            this.AssignFixedValue(FixedAssignmentTypes.LogicTrue, this._context.Configuration);
        }

        public virtual void AssignLogicFalse(ConfigType config)
        {
            this.AssignFixedValue(FixedAssignmentTypes.LogicFalse, config);
        }

        public virtual void AssignLogicFalse()
        {
            if(this._context == null) this._context = new ContextFlags();
            this.AssignFixedValue(FixedAssignmentTypes.LogicFalse, this._context.Configuration);
        }

        public virtual void AssignZeroValue(ConfigType config)
        {
            this.AssignFixedValue(FixedAssignmentTypes.Zero, config);
        }

        public virtual void AssignZeroValue()
        {
            if(this._context == null) this._context = new ContextFlags();
            this.AssignFixedValue(FixedAssignmentTypes.Zero, this._context.Configuration);
        }

        /// <summary>
        /// Target reads go to the device first. Any other configuration is returned directly from
        /// get_Value without device access.
        /// </summary>
        public virtual NumericValue GetCurrentValue(ConfigType config)
        {
            if (config == ConfigType.Target)
            {
                // The task is created once and registers this port by block number, IO number and
                // type as they are at the first call; later calls reuse it.
                if (this._readPortsTask == null)
                {
                    this._readPortsTask = new ReadPortsTask(this._domain);
                    this._readPortsTask.AddPort(this.ParentBlock.BlockNumber, this.IONumber, this.Type);
                }

                // The read is started on every Target request before get_Value reads the result.
                this._readPortsTask.Initiate(true);
            }

            // Returns the value for the requested configuration, using the stored
            // engineering-units flag.
            return this.get_Value(config);
        }

        /// <summary>
        /// Sets the assignment from CFACE.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portNumber"></param>
        /// <param name="config"></param>
        /// <param name="sendNotification"></param>
        /// <returns></returns>
        bool SetAssignment(string blockName, int portNumber, ConfigType config, bool sendNotification)
        {
            // Forwards with false as the fifth argument.
            return SetAssignment(blockName, portNumber, config, sendNotification, false);
        }

        /// <summary>
        /// Sets the assignment from CFACE.
        /// </summary>
        /// <param name="blockName"></param>
        /// <param name="portNumber"></param>
        /// <param name="config"></param>
        /// <returns></returns>
        bool SetAssignment(string blockName, int portNumber, ConfigType config)
        {
            // This overload always requests a notification and passes false as the final flag.
            return this.SetAssignment(blockName, portNumber, config, true, false);
        }
        #endregion

        #region Internal Methods

        /// <summary>
        /// Refreshes current value.
        /// </summary>
        internal virtual NumericValue get_Value(bool showEngineerUnits)
        {
            // Uses the current context configuration with the caller's engineering-units choice.
            if(this._context == null) this._context = new ContextFlags();
            return this.get_Value(this._context.Configuration, showEngineerUnits);
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Both the explicit and the finalizer paths call Cleanup.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                this.Cleanup();
            }
            else
            {
                this.Cleanup();
            }
        }

        /// <summary>
        /// After Cleanup has run explicitly, the finalizer is suppressed so it does not run again.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
