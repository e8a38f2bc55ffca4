/*
 * Enumerates a block's input ports through the native program-block API as a legacy list of
 * BlockInput. Each constructor records the block, a configuration and optionally a ContextFlags.
 * Initialize then pushes the configuration into the context and caches the block's input count.
 * MoreEntries tests a 1-based index against that cached count, and GetEntry fetches the native
 * input at that index, skipping hidden ports by recursion unless parameters are included. The list
 * owns its context: Cleanup and SetContext dispose the current one.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    using Basler.BESTCOMSPro.Utilities;
    using System;

    public class InputList : LegacyListWrapper<BlockInput>
    {
        private IBlock _block;
        private ConfigType _config;
        private ConfigurationTypeLegacy _nativeConfig;
        private ContextFlags _context;
        /// <summary>
        /// When true, hidden ports are returned too; otherwise GetEntry skips them.
        /// </summary>
        private bool _includeParameters;
        /// <summary>
        /// Read once in Initialize, so inputs added to the block later are not seen by MoreEntries.
        /// </summary>
        private int _inputCount;

        internal InputList(IDomain app, IBlock block, ContextFlags context, bool includeParameters) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._includeParameters = false;
            this._block = block;
            this._config = context.Configuration;
            // The caller's ContextFlags is kept by reference, so Cleanup disposes it when this
            // list is disposed.
            this._context = context;
            this._includeParameters = includeParameters;
            try
            {
                this.Initialize();
            }
            catch
            {
                // If Initialize throws, the half-built list is released through the base before
                // the exception propagates. Because base.Dispose is called directly, Cleanup does
                // not run and the stored context is not disposed.
                base.Dispose(true);
                throw;
            }
        }

        internal InputList(IDomain app, IBlock block, ContextFlags context) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._includeParameters = false;
            this._block = block;
            this._config = context.Configuration;
            this._context = context;
            this._includeParameters = false;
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

        internal InputList(IDomain app, IBlock block, ConfigType config, bool includeParameters) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._includeParameters = false;
            this._block = block;
            this._config = config;
            this._context = null;
            this._includeParameters = includeParameters;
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

        internal InputList(IDomain app, IBlock block, ConfigType config) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._includeParameters = false;
            this._block = block;
            this._config = config;
            this._context = null;
            this._includeParameters = false;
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

        internal InputList(IDomain app, IBlock block) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._includeParameters = false;
            this._block = block;
            // Without a configuration the list uses ConfigType.NA, which Initialize writes into a
            // freshly created context.
            this._config = ConfigType.NA;
            this._context = null;
            this._includeParameters = false;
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

        internal InputList(IDomain app) : base(app)
        {
            this._block = null;
            this._config = ConfigType.Base;
            this._includeParameters = false;
            this._block = null;
            this._config = ConfigType.NA;
            this._context = null;
            this._includeParameters = false;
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
            // ContextFlags converts to IDisposable here, so the context is disposed before the
            // reference is dropped.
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
                // Cleanup runs on both paths, so the context is disposed even when disposing is
                // false.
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
            // An index of 0 is rewritten to 1 through ref, so the caller sees the index actually
            // used.
            if (index == 0)
            {
                index = 1;
            }
            unsafe
            {
                // Casting to Block requires that concrete type; any other IBlock implementation
                // throws InvalidCastException.
                CProgramBlockInput* cProgramBlockInputPtr = Module1.ProgramBlockGetInput(((Block)this._block).WrappedBlock, index);
                // A null native pointer ends the walk with null without advancing the index.
                if (cProgramBlockInputPtr != null)
                {
                    if (this._includeParameters)
                    {
                        return (BlockInput)this._block.GetInput(cProgramBlockInputPtr);
                    }
                    if (cProgramBlockInputPtr->HiddenPort == 0)
                    {
                        return (BlockInput)this._block.GetInput(cProgramBlockInputPtr);
                    }
                    // Example with three inputs where input 2 is hidden: GetEntry(ref 2) moves to
                    // 3, MoreEntries(3) is true, and the recursion returns input 3 with the
                    // caller's index left at 3. Had input 3 been hidden too, index 4 fails
                    // MoreEntries and null is returned.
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
                // Creates a context when a constructor passed none, so the next line has an object
                // to write to.
                this._context = new ContextFlags();
            }
            this._context.Configuration = this._config;
            if (this._context == null)
            {
                this._context = new ContextFlags();
            }
            this._nativeConfig = this._context.NativeConfiguration;
            this._inputCount = this._block.InputCount;
        }

        public override bool MoreEntries(int index)
        {
            int inputCount = this._inputCount;
            if (inputCount == 0)
            {
                return false;
            }
            uint inRange = 0;
            // Example: with 3 inputs, index 3 gives true and index 4 gives false; a count of 0
            // returns false for every index.
            if (index <= inputCount)
            {
                inRange = 1;
            }
            return (inRange != 0);
        }

        internal ContextFlags Context
        {
            get
            {
                // Creates an empty context on first access if none is held, so callers never get
                // null.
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
            // After disposing the previous context, stores a new ContextFlags built from the
            // argument, not the argument object itself.
            this._context = new ContextFlags(context);
        }
    }
}
