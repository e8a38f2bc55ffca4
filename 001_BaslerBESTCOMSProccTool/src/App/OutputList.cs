/*
 * Enumerates a block's output ports as a legacy list of BlockOutput, either all outputs or only
 * visible ones. Each constructor caches the output count for the chosen visibility, and
 * MoreEntries bounds a 1-based index by that count. GetEntry resolves the index to a native output
 * and wraps it in a new BlockOutput that shares this list's ContextFlags. Cleanup and SetContext
 * dispose the held context, so the list owns it.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    using Basler.BESTCOMSPro.Utilities;
    using System;

    public class OutputList : LegacyListWrapper<BlockOutput>
    {
        private IBlock _block;
        private ContextFlags _context;
        /// <summary>
        /// Chooses between direct indexing of all outputs and indexing of visible ones; the cached
        /// count uses the same mode, so MoreEntries and GetEntry agree.
        /// </summary>
        private bool _includeHiddenOutputs;
        private int _outputCount;

        internal OutputList(IDomain app, IBlock block, ContextFlags context, bool includeHiddenOutputs) : base(app)
        {
            this._block = null;
            this._includeHiddenOutputs = false;
            this._block = block;
            // Stored by reference and may be null, in which case GetEntry creates one on demand;
            // Cleanup disposes whatever is held here.
            this._context = context;
            this._includeHiddenOutputs = includeHiddenOutputs;
            try
            {
                bool onlyVisibleOutputs = !this._includeHiddenOutputs;
                this._outputCount = this._block.get_OutputCount(onlyVisibleOutputs);
            }
            catch
            {
                // If reading the count fails, the base is released and the exception rethrown;
                // Cleanup is bypassed, so the passed context is not disposed.
                base.Dispose(true);
                throw;
            }
        }

        internal OutputList(IDomain app, IBlock block, ContextFlags context) : base(app)
        {
            this._block = null;
            this._includeHiddenOutputs = false;
            this._block = block;
            this._context = context;
            this._includeHiddenOutputs = false;
            try
            {
                bool onlyVisibleOutputs = !this._includeHiddenOutputs;
                this._outputCount = this._block.get_OutputCount(onlyVisibleOutputs);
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

        public override BlockOutput GetEntry(ref int index)
        {
            if (index == 0)
            {
                index = 1;
            }
            unsafe
            {
                CProgramBlockOutput* cProgramBlockOutputPtr;
                if (this._includeHiddenOutputs)
                {
                    // With hidden outputs included, the index goes straight to the native call as
                    // a port number.
                    cProgramBlockOutputPtr = Module1.ProgramBlockGetOutput(((Block)this._block).WrappedBlock, index);
                }
                else
                {
                    // Otherwise the index is first translated by ProgramBlockGetOutputNumber; a
                    // result of zero or less yields null.
                    int portNumber = Module1.ProgramBlockGetOutputNumber(((Block)this._block).WrappedBlock, index, 0);
                    if (portNumber <= 0)
                    {
                        return null;
                    }
                    else
                    {
                        cProgramBlockOutputPtr = Module1.ProgramBlockGetOutput(((Block)this._block).WrappedBlock, portNumber);
                    }
                }
                // Unlike InputList, nothing is skipped here: a null pointer returns null and the
                // index is not advanced.
                if (cProgramBlockOutputPtr != null)
                {
                    if (this._context == null)
                    {
                        this._context = new ContextFlags();
                    }
                    // Every call builds a new BlockOutput, and all of them share this list's
                    // single ContextFlags, which Cleanup disposes along with the list.
                    return new BlockOutput(cProgramBlockOutputPtr, base.App, this._block, this._context);
                }
            }
            return null;
        }

        private void Initialize()
        {
            bool onlyVisibleOutputs = !this._includeHiddenOutputs;
            this._outputCount = this._block.get_OutputCount(onlyVisibleOutputs);
        }

        public override bool MoreEntries(int index)
        {
            int outputCount = this._outputCount;
            if (outputCount == 0)
            {
                return false;
            }
            uint inRange = 0;
            // Example: with 4 counted outputs, indexes 1 to 4 report more entries and 5 does not;
            // a zero count stops at once.
            if (index <= outputCount)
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
            // After disposing the old context, stores a new ContextFlags built from the argument
            // rather than the argument object itself.
            this._context = new ContextFlags(context);
        }
    }
}
