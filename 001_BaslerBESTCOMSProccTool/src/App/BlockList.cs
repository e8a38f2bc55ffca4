/*
 * Looks up and enumerates the native program blocks in a document's block list, which sits at a
 * fixed offset inside the native document. Each native block becomes a Block through the domain's
 * BlockFactory. One ContextFlags per list decides the configuration, and each block it hands out
 * gets its own copy through Block.SetContext. MoreEntries and GetEntry override the base list's
 * enumeration hooks. With configuration NA every block is returned; otherwise blocks not assigned
 * to that configuration are skipped. The list also copies wizard blocks in, removes blocks and
 * rebuilds execution-table indexes through native calls.
 */
using System;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Communications;
using System.Windows.Forms;
using Microsoft.VisualC;


namespace Basler.BESTCOMSPro.ccTool.App {
    public partial class BlockList : LegacyListWrapper<IBlock> {
        /// <summary>
        /// The native document the list was built from. It is not owned here, and Cleanup only sets
        /// it to null.
        /// </summary>
        private unsafe CFCAdminDoc* _doc;
        /// <summary>
        /// Points into the native document at byte offset 548.
        /// </summary>
        private unsafe CBlockList* pInner;
        private ContextFlags _context;
        /// <summary>
        /// Block count captured once at construction and used by MoreEntries. Count re-reads the
        /// value natively, so blocks added or removed later change Count but not the enumeration
        /// bound.
        /// </summary>
        private int _blockCount;
        /// <summary>
        /// Configuration fixed at construction. GetEntry and GetConfiguredEntry reapply it to
        /// _context before each lookup.
        /// </summary>
        private ConfigType _config;

        /// <summary>
        /// Keeps the caller's ContextFlags instance itself, without copying it. A null context
        /// throws when its Configuration is read inside the try.
        /// </summary>
        internal unsafe BlockList(IDomain app, ContextFlags context)
            : base(app) {
            CFCAdminDoc* doc = app.GetDocument();
            this._doc = doc;
            unsafe { this.pInner = (CBlockList*)((byte*)doc + 548); }
            this._context = context;
            // If anything below throws, the finally runs base.Dispose(true) before the exception
            // leaves the constructor.
            bool constructed = false;
            try {
                this._config = this._context.Configuration;
                this._blockCount = *(int*)((byte*)this.pInner + 16);
                constructed = true;
            } finally {
                if (!constructed) {
                    base.Dispose(true);
                }
            }
        }

        /// <summary>
        /// Creates the list's own context and sets it to config.
        /// </summary>
        internal unsafe BlockList(IDomain app, ConfigType config)
            : base(app) {
            CFCAdminDoc* doc = app.GetDocument();
            this._doc = doc;
            unsafe { this.pInner = (CBlockList*)((byte*)doc + 548); }
            this._context = null;
            bool constructed = false;
            try {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                this._context.Configuration = config;
                this._config = config;
                this._blockCount = *(int*)((byte*)this.pInner + 16);
                constructed = true;
            } finally {
                if (!constructed) {
                    base.Dispose(true);
                }
            }
        }

        /// <summary>
        /// Uses NA, so enumeration returns every block whether or not it is assigned.
        /// </summary>
        internal unsafe BlockList(IDomain app) : base(app) {
            CFCAdminDoc* doc = app.GetDocument();
            this._doc = doc;
            unsafe { this.pInner = (CBlockList*)((byte*)doc + 548); }
            this._context = null;
            bool constructed = false;
            try {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                this._context.Configuration = ConfigType.NA;
                this._config = ConfigType.NA;
                this._blockCount = *(int*)((byte*)this.pInner + 16);
                constructed = true;
            } finally {
                if (!constructed) {
                    base.Dispose(true);
                }
            }
        }

        internal ContextFlags Context {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return _context;
            }
        }

        /// <summary>
        /// Disposes the current context if it is disposable and keeps a new one built from the
        /// argument.
        /// </summary>
        internal void SetContext(ContextFlags context) {
            if (_context != null) {
                IDisposable disposable = _context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
            }
            this._context = new ContextFlags(context);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public override bool MoreEntries(int index) {
            // For example, with 5 blocks counted at construction, indexes 0 to 4 are valid.
            return (index < this._blockCount);
        }

        public unsafe override IBlock GetEntry(ref int index) {
            // With NA, returns the block at index, or null when native code has none there. Any
            // other configuration goes to GetConfiguredEntry, which may move index past unassigned
            // blocks.
            if (this._config == ConfigType.NA) {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                // Reapplies the list's configuration to _context, replacing any change made
                // through Context in the meantime.
                this._context.Configuration = this._config;
                IBlock block;
                CProgramBlock* program = CBlockList_GetBlockByIndex(this.pInner, index);
                if (program != null) {
                    ContextFlags context;
                    if (_context == null) {
                        _context = new ContextFlags();
                    }
                    context = _context;
                    // The factory receives the configuration, and SetContext then gives the block
                    // its own copy of the list's context.
                    block = ((Domain)this.App).BlockFactory.CreateBlock(program, _context.Configuration);
                    if (block != null) {
                        ((Block)block).SetContext(context);
                    }
                    return block;
                }
                return null;
            }
            return this.GetConfiguredEntry(ref index);
        }

        /// <summary>
        /// Returns null when the version byte at 150 differs. A missing block number also returns
        /// null.
        /// </summary>
        public unsafe IBlock FindBlock(int blockNumber, int version) {
            // blockNumber is cut to 16 bits before the native lookup, so 65537 looks up block 1.
            CProgramBlock* program = CBlockList_GetBlock(this.pInner, (ushort)blockNumber, 0);
            if (program != null && *((byte*)program + 150) == version) {
                IBlock block;
                ContextFlags context;
                if (_context == null) {
                    _context = new ContextFlags();
                }
                context = _context;
                block = ((Domain)this.App).BlockFactory.CreateBlock(program, _context.Configuration);
                if (block != null) {
                    ((Block)block).SetContext(context);
                }
                return block;
            }
            return null;
        }



        /// <summary>
        /// The same lookup without a version test. The native result goes straight to the factory,
        /// and whatever the factory returns is passed back.
        /// </summary>
        public unsafe IBlock FindBlock(int blockNumber) {
            CProgramBlock* program = CBlockList_GetBlock(this.pInner, (ushort)blockNumber, 0);
            IBlock block;
            ContextFlags context;
            if (_context == null) {
                _context = new ContextFlags();
            }
            context = _context;
            block = ((Domain)this.App).BlockFactory.CreateBlock(program, _context.Configuration);
            if (block != null) {
                ((Block)block).SetContext(context);
            }
            return block;
        }

        /// <summary>
        /// One helper applies a supplied context, the other the list's own. Both give the created
        /// block its own copy through SetContext.
        /// </summary>
        private unsafe IBlock GetBlock(CProgramBlock* block, ContextFlags context) {
            IBlock created = ((Domain)this.App).BlockFactory.CreateBlock(block, context.Configuration);
            if (created != null) {
                ((Block)created).SetContext(context);
            }
            return created;
        }

        private unsafe IBlock GetBlock(CProgramBlock* block) {
            IBlock created;
            if (_context == null) {
                _context = new ContextFlags();
            }
            ContextFlags context = _context;
            created = ((Domain)this.App).BlockFactory.CreateBlock(block, _context.Configuration);
            if (created != null) {
                ((Block)created).SetContext(context);
            }
            return created;
        }

        /// <summary>
        /// The GetBlock overloads forward to FindBlock with the same arguments.
        /// </summary>
        public IBlock GetBlock(int blockNumber, int version) {
            return this.FindBlock(blockNumber, version);
        }

        public IBlock GetBlock(string blockName, int version) {
            return this.FindBlock(blockName, version);
        }

        public IBlock GetBlock(int blockNumber) {
            return this.FindBlock(blockNumber);
        }

        public IBlock GetBlock(string blockName) {
            return this.FindBlock(blockName);
        }


        /// <summary>
        /// Copy a block from the block wizard into the block list
        /// </summary>
        /// <param name="block"></param>
        public unsafe void AddBlock(Basler.BESTCOMSPro.ccTool.App.Block block) {
            // Only overwrites an existing block with the same number. If none is found, nothing is
            // added and no error is raised.
            Basler.BESTCOMSPro.ccTool.App.Block existingBlock = (Basler.BESTCOMSPro.ccTool.App.Block)FindBlock(block.BlockNumber);
            if (existingBlock != null) {
                existingBlock.CopyFromWizard(block.WrappedBlock);
            }
        }





        /// <summary>
        /// Removes a block from the block list
        /// </summary>
        /// <param name="block">The block to remove</param>
        /// <returns>false if block is not found</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool RemoveBlock(Block block) {
            // A nonzero native result means the block was removed.
            return Convert.ToBoolean(CBlockList_RemoveBlock(this.pInner, block.WrappedBlock));
        }

        /// <summary>
        /// Deletes all blocks from the block list.
        /// </summary>
        public unsafe void RemoveAllBlocks() {
            // Clears the object list at offset 4 inside the native block list. DeleteAllBlocks
            // instead calls the native delete routine.
            CObList_RemoveAll((CObList*)((byte*)pInner + 4));
        }

        public unsafe void DeleteAllBlocks() {
            CBlockList_DeleteAllBlocks(pInner, 0);
        }


        /// <summary>
        /// Retrieve the number of blocks.
        /// </summary>
        public unsafe int Count {
            get {
                // Read live from the native list, unlike the count cached for enumeration.
                return *(int*)((byte*)this.pInner + 16);
            }
        }

        /// <summary>
        /// Updates the block execution table indexes for the specified configuration.
        /// </summary>
        /// <param name="config">The configuration.</param>
        public unsafe void UpdateStrategyTableIndexes(ConfigType config) {
            // Rebuilds the native execution-table indexes for config in a single native call.
            CBlockList_UpdateBlockTableIndexes(this.pInner, (ConfigurationTypeLegacy)config);
        }

        /// <summary>
        /// Example: with 4 blocks where only index 3 is assigned, a call with index 1 skips 1,
        /// recurses through GetEntry at 2, skips it, then returns block 3 and leaves index at 3 for
        /// the caller. Reaching the end without an assigned block returns null. Each skipped block
        /// adds one recursion level.
        /// </summary>
        private unsafe IBlock GetConfiguredEntry(ref int index){
            if(_context == null){
                _context = new ContextFlags();
            }

            _context.Configuration = _config;

            IBlock block;
            CProgramBlock* program = CBlockList_GetBlockByIndex(this.pInner, index);
            if (program != null){
                if(_context==null){
                    _context = new ContextFlags();
                }

                // Assignment is tested under the context's NativeConfiguration.
                if (CProgramBlock_GetAssigned(program, _context.NativeConfiguration) != 0){
                    if(_context==null){
                        _context = new ContextFlags();
                    }
                    
                    ContextFlags context = _context;
                    
                    block = ((Domain)this.App).BlockFactory.CreateBlock(program, context.Configuration);
                    if ( block != null){
                        ((Block)block).SetContext(context);
                    }
                    return block;
                }else{
                    // Advances the caller's index through ref, so enumeration continues after the
                    // block finally returned.
                    index += 1;
                    if(this.MoreEntries(index)){
                        return this.GetEntry(ref index);
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Disposes the context and drops both native pointers; the native document and list are
        /// not freed.
        /// </summary>
        private unsafe void Cleanup() {
            if ( _context != null) {
                IDisposable disposable = _context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
                _context = null;
            }
            _doc = null;
            pInner = null;
        }

        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose([MarshalAs(UnmanagedType.U1)]bool disposing) {
            // The finally makes base.Dispose run with the same flag even if Cleanup throws.
            if (disposing == true) {
                try {
                    this.ExplicitDispose();
                } finally {
                    base.Dispose(true);
                }
            } else {
                try {
                    this.FinalizerDispose();
                } finally {
                    base.Dispose(false);
                }
            }
        }

        private void ExplicitDispose() {
            this.Cleanup();
        }

        private void FinalizerDispose() {
            this.Cleanup();
        }
    }
}
