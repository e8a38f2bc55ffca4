/*
 * Wraps a native program-block output port as a managed BlockOutput. Each native constructor casts
 * the CProgramBlockOutput pointer to the shared CProgramBlockIO form and fixes the port type to
 * Output, leaving setup to BlockIO. WrappedOutput casts the base's inner pointer back, and Links
 * asks the base for links under the port's current configuration.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    using Basler.BESTCOMSPro.Utilities;
    using System.Collections.Generic;
    using System.Diagnostics;

    [DebuggerDisplay("Port = {Name}:{IONumber}, Context = {Configuration}")]
    public class BlockOutput : BlockIO
    {
        internal BlockOutput(BlockOutput port, IDomain domain) : base(port, domain)
        {
        }

        private void Cleanup()
        {
        }

        /// <summary>
        /// With disposing false, the managed Cleanup step is skipped and only the base is released.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The finally block releases the base even if Cleanup throws.
                try
                {
                    this.Cleanup();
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

        internal unsafe BlockOutput(CProgramBlockOutput* ptr, IDomain app, IBlock block, ContextFlags context) : base((CProgramBlockIO*) ptr, app, block, PortType.Output, context)
        {
        }

        internal unsafe BlockOutput(CProgramBlockOutput* ptr, IDomain app, IBlock block, ConfigType config) : base((CProgramBlockIO*) ptr, app, block, config, PortType.Output)
        {
        }

        /// <summary>
        /// With no configuration given, the port is built for ConfigType.Base.
        /// </summary>
        internal unsafe BlockOutput(CProgramBlockOutput* ptr, IDomain app, IBlock block) : base((CProgramBlockIO*) ptr, app, block, ConfigType.Base, PortType.Output)
        {
        }

        internal unsafe CProgramBlockOutput* WrappedOutput
        {
            get
            {
                // Reinterprets the inner pointer held by the base as a CProgramBlockOutput, with
                // no check of its type.
                return (CProgramBlockOutput*) this.pInner;
            }
        }

        public override List<ILink> Links
        {
            get
            {
                // Links are looked up for the configuration in the port's context at call time, so
                // changing that context changes what this returns.
                return base.get_Links(base.Context.Configuration);
            }
        }
    }
}
