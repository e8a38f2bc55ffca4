using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using System.Diagnostics;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Represents Input ports. 
    /// </summary>
    [DebuggerDisplay("Port = {Name}:{IONumber}, Context = {Configuration}")]
    public unsafe class BlockInput : BlockIO
    {
        #region Constructors

        internal BlockInput(BlockInput port, IDomain domain)
            : base(port, domain)
        { }

        /// <summary>
        /// This constructor looks the port up by partial name instead of by number.
        /// </summary>
        internal BlockInput(IBlock block, string partialPortName, IDomain domain)
            : base(domain, block, PortType.Input, partialPortName)
        { }

        internal BlockInput(IBlock block, int portNumber, IDomain domain)
            : base(domain, block, PortType.Input, portNumber)
        { }

        internal BlockInput(CProgramBlockInput* ptr, IDomain app, IBlock block,
            PortType ioType, ContextFlags context)
            : base((CProgramBlockIO*)ptr, app, block, ioType, context)
        { }

        internal BlockInput(CProgramBlockInput* ptr, IDomain app, IBlock block, ContextFlags context)
            : base((CProgramBlockIO*)ptr, app, block, PortType.Input, context)
        { }

        internal BlockInput(CProgramBlockInput* ptr, IDomain app, IBlock block, ConfigType config)
            : base((CProgramBlockIO*)ptr, app, block, config, PortType.Input)
        { }

        /// <summary>
        /// The port type is caller-supplied here, so a Settable can be wrapped as BlockInput with
        /// an Online context.
        /// </summary>
        internal BlockInput(CProgramBlockInput* ptr, IDomain app, IBlock block, PortType ioType)
            : base((CProgramBlockIO*)ptr, app, block, ConfigType.Online, ioType)
        { }

        internal BlockInput(CProgramBlockInput* ptr, IDomain app, IBlock block)
            : base((CProgramBlockIO*)ptr, app, block, ConfigType.Online, PortType.Input)
        { }

        #endregion

        #region Public Properties

        /// <summary>
        /// Provides direct access to the wrapped input object
        /// </summary>
        internal CProgramBlockInput* WrappedInput
        {
            get
            {
                return (CProgramBlockInput*)this.pInner;
            }
        }

        /// <summary>
        /// Returns a protocol specific address for the port. This is only supported for Settables.
        /// Settables can have multiple addresses, which follow the naming convention:
        /// "Port number", "Port number (second Modbus address)", "Port number (third Modbus address)",
        /// "Port number (fourth Modbus address)" for the first, second, third, and fourth address 
        /// respectively. This convention applies only to the add on tool relays.
        /// </summary>
        internal int Address
        {
            get
            {
                // This reads the native address field at offset 64 as-is, whatever the port type.
                // Only the first of a Settable's addresses comes from here.
                return *(int*)((IntPtr)this.pInner + 64);
            }
        }

        /// <summary>
        /// An input port has only one link connected to it.
        /// </summary>
        public override List<ILink> Links
        {
            get
            {
                // Unlike the base class, this uses Context, which creates the context if it is
                // missing.
                return this[this.Context.Configuration];
            }
        }

        /// <summary>
        /// Gets the string used to describe this port
        /// </summary>
        public override string Initials
        {
            get
            {
                return this.get_Initials(this.Context.Configuration);
            }
        }

        /// <summary>
        /// Indicates if the port is connected to a logic link.
        /// </summary>
        public override bool IsAssigned(ConfigType config)
        {
            // This queries the native assignment directly, without the per-type switch, because an
            // input always has an assignment slot.
            return Convert.ToBoolean(Module1.ProgramBlockInputIsAssigned((CProgramBlockInput*)this.pInner, (ConfigurationTypeLegacy)config, 0, 0));
        }

        /// <summary>
        /// Indicates if the port is connected to a logic link using
        /// the current configuration
        /// </summary>
        public override bool IsAssigned()
        {
            return this.IsAssigned(this.Context.Configuration);
        }

        /// <summary>
        /// Releases unmanaged resources
        /// </summary>
        /// <param name="disposing">Is true if user code called the dispose method.</param>
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // This has no cleanup of its own. The finally ensures the base cleanup always
                // runs.
                try
                {
                }
                finally
                {
                    base.Dispose(true);
                }
                return;
            }
            base.Dispose(false);
        }

        #endregion
    }
}
