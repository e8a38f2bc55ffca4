/*
 * Lists a block's hidden input ports, presented as setpoint parameters, through the native
 * program-block API. Constructors record the block and a configuration, and Initialize writes that
 * configuration into a context that every returned BlockInput shares. GetEntry walks 1-based input
 * indices, skipping inputs whose HiddenPort is zero by recursing. MoreEntries checks the index
 * against the block's input count, read fresh on each call. The list owns its context and disposes
 * it in Cleanup and SetContext.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    using Basler.BESTCOMSPro.Utilities;
    using System;

    public class ParameterList : LegacyListWrapper<BlockInput>
    {
        private IBlock _block;
        private ConfigType _config;
        private ConfigurationTypeLegacy _nativeConfig;
        /// <summary>
        /// Passed to each BlockInput built in GetEntry; a context given to a constructor is held by
        /// reference, so disposing the list disposes it.
        /// </summary>
        private ContextFlags _context;

        internal ParameterList(IDomain app, IBlock block, ContextFlags context) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._block = block;
            // The configuration is taken from the supplied context, and Initialize writes it back
            // into that same object.
            this._config = context.Configuration;
            this._context = context;
            try
            {
                this.Initialize();
            }
            catch
            {
                // If Initialize throws, only the base is released before rethrowing; Cleanup is
                // not run.
                base.Dispose(true);
                throw;
            }
        }

        internal ParameterList(IDomain app, IBlock block, ConfigType config) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._block = block;
            this._config = config;
            this._context = null;
            try
            {
                this.Initialize();
            }
            catch
            {
                base.Dispose(true);
                throw;
            }
        }

        internal ParameterList(IDomain app, IBlock block) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._block = block;
            // With no configuration, Initialize writes ConfigType.NA into a new context.
            this._config = ConfigType.NA;
            this._context = null;
            try
            {
                this.Initialize();
            }
            catch
            {
                base.Dispose(true);
                throw;
            }
        }

        internal ParameterList(IDomain app) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._block = null;
            this._config = ConfigType.NA;
            this._context = null;
            try
            {
                this.Initialize();
            }
            catch
            {
                base.Dispose(true);
                throw;
            }
        }

        private void Cleanup()
        {
            IDisposable disposable = this._context;
            if (disposable != null)
            {
                if (disposable is IDisposable)
                {
                    disposable.Dispose();
                }
                this._context = null;
            }
            this._block = null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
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
                try
                {
                    this.Cleanup();
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }

        public override BlockInput GetEntry(ref int index)
        {
            if (index == 0)
            {
                index = 1;
            }
            unsafe
            {
                // Casting to Block requires that concrete type; another IBlock implementation
                // throws InvalidCastException.
                CProgramBlockInput* cProgramBlockInputPtr = Module1.ProgramBlockGetInput(((Block)this._block).WrappedBlock, index);
                if (cProgramBlockInputPtr != null)
                {
                    // Selection is the inverse of InputList: only ports with a nonzero HiddenPort
                    // are returned, and always as PortType.Setpoint.
                    if (cProgramBlockInputPtr->HiddenPort != 0)
                    {
                        if (this._context == null)
                        {
                            this._context = new ContextFlags();
                        }
                        // A new BlockInput is built on each call rather than obtained from the
                        // block.
                        return new BlockInput(cProgramBlockInputPtr, base.App, this._block, PortType.Setpoint, this._context);
                    }
                    // Example with three inputs where only input 3 is hidden: GetEntry(ref 1)
                    // recurses through 2 to 3 and returns input 3, with the caller's index now 3.
                    // With no hidden input, index 4 fails MoreEntries and null comes back.
                    index++;
                    if (this.MoreEntries(index))
                    {
                        return this.GetEntry(ref index);
                    }
                }
            }
            return null;
        }

        private void Initialize()
        {
            if (this._context == null)
            {
                this._context = new ContextFlags();
            }
            this._context.Configuration = this._config;
            if (this._context == null)
            {
                this._context = new ContextFlags();
            }
            this._nativeConfig = this._context.NativeConfiguration;
        }

        public override bool MoreEntries(int index)
        {
            // InputCount is read on every call rather than cached, so the bound follows the
            // block's current input count.
            if (this._block.InputCount == 0)
            {
                return false;
            }
            uint inRange = 0;
            // Example: with 5 inputs, index 5 is in range and 6 is not.
            if (index <= this._block.InputCount)
            {
                inRange = 1;
            }
            return (inRange != 0);
        }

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

        internal void SetContext(ContextFlags context)
        {
            IDisposable disposable = this._context;
            if (disposable != null)
            {
                if (disposable is IDisposable)
                {
                    disposable.Dispose();
                }
            }
            // After disposing the current context, stores a new ContextFlags built from the
            // argument; the argument object itself is not stored.
            this._context = new ContextFlags(context);
        }
    }
}
