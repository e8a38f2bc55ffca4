/*
 * Wraps a native program-block record, reached through the pointer pInner. Fixed fields are read
 * straight from byte offsets, while lists, counts, assignment and execution order go through
 * native CProgramBlock_ functions. Each wrapper carries a ContextFlags whose Configuration chooses
 * the configuration that parameterless members query. Members that take a ConfigType apply it to a
 * copy of that context instead. A wrapper can be built from another Block, from a name or number
 * looked up in the domain's BlockList, or from a raw pointer, so several wrappers may share one
 * native block. Dispose releases the context and drops the domain and pointer references.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Windows.Forms;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Events;

namespace Basler.BESTCOMSPro.ccTool.App
{
    [System.Diagnostics.DebuggerDisplay("Block = {BlockName}:{BlockNumber}, Context = {Configuration}")]
    public partial class Block : IBlock, IDisposable
    {
        /// <summary>
        /// Expansion state lives only in this wrapper and is never written to the native block, so
        /// another wrapper over the same native block starts collapsed.
        /// </summary>
        bool _isExpanded;

        /// <summary>
        /// The native block this wrapper reads and writes. It is not owned here: Cleanup only sets
        /// it to null, and wrappers built from the same block hold the same pointer.
        /// </summary>
        protected unsafe CProgramBlock* pInner = null;
        protected IDomain _app = null;

        /// <summary>
        /// Chooses the configuration for parameterless members. It can be null after the
        /// pointer-only constructor or after Cleanup, and members then create a default
        /// ContextFlags on first use.
        /// </summary>
        protected ContextFlags _context;
        #region Construction / Destruction

        /// <summary>
        /// Looks the name up in the domain's BlockList and takes that block's native pointer. The
        /// found wrapper's context is ignored, and a fresh ContextFlags receives the given
        /// configuration.
        /// </summary>
        internal unsafe Block(string blockName, IDomain domain, ConfigType config)
        {
            _app = domain;
            CProgramBlock* pNative;

            Block block = (Block)((Domain)domain).BlockList.FindBlock(blockName);
            pNative = block.pInner;

            pInner = pNative;

            // Inside a constructor _context has not been assigned yet, so this branch always
            // creates a new ContextFlags.
            if (_context == null) {
                _context = new ContextFlags();
            }
            _context.Configuration = config;
        }

        /// <summary>
        /// Without a configuration, the new wrapper's ContextFlags is built from the found block's
        /// flags. If the found block has no context, a default one is first created on it.
        /// </summary>
        internal unsafe Block(string blockName, IDomain domain)
        {
            _app = domain;
            CProgramBlock* pNative;

            Block block = (Block)((Domain)domain).BlockList.FindBlock(blockName);
            pNative = block.pInner;

            pInner = pNative;

            if (block._context == null) {
                block._context = new ContextFlags();
            }
            ContextFlags context = block._context;
            _context = new ContextFlags(context);
        }


        /// <summary>
        /// Works like the name-based constructor, but looks the block up by number.
        /// </summary>
        internal unsafe Block( int blockNumber, IDomain domain, ConfigType config )
        {
            _app = domain;

            Block block = (Block)((Domain)domain).BlockList.FindBlock(blockNumber);
            unsafe { pInner = block.pInner; }

            if (_context == null) {
                _context = new ContextFlags();
            }
            _context.Configuration = config;
        }



        /// <summary>
        /// Number-based lookup that inherits the found block's context, as the name-based overload
        /// does.
        /// </summary>
        internal unsafe Block( int blockNumber, IDomain domain )
        {
            _app = domain;

            Block block = (Block)((Domain)domain).BlockList.FindBlock(blockNumber);
            unsafe { pInner = block.pInner; }

            if (block._context == null) {
                block._context = new ContextFlags();
            }
            ContextFlags context = block._context;
            _context = new ContextFlags(context);
        }

        /// <summary>
        /// Shares the other wrapper's native pointer but gets its own context set to config.
        /// </summary>
        internal unsafe Block( Block block, IDomain app, ConfigType config )
        {
            _app = app;
            pInner = block.pInner;
            if (_context == null) {
                _context = new ContextFlags();
            }
            _context.Configuration = config;
        }

        /// <summary>
        /// Shares the pointer and builds its own context from the source's flags, first giving the
        /// source a default context if it has none.
        /// </summary>
        internal unsafe Block( Block block, IDomain app)
        {
            _app = app;
            pInner = block.pInner;
            if (block._context == null) {
                block._context = new ContextFlags();
            }
            ContextFlags context = block._context;
            _context = new ContextFlags(context);
        }

        /// <summary>
        /// Wraps a raw native pointer with a new ContextFlags built from the given flags.
        /// </summary>
        internal unsafe Block(CProgramBlock* ptr, IDomain app, ContextFlags context) {
            pInner = ptr;
            _app = app;
            _context = new ContextFlags(context);
        }

        internal unsafe Block( CProgramBlock* ptr, IDomain app, ConfigType config )
        {
            pInner = ptr;
            _app = app;
            if (_context == null) {
                _context = new ContextFlags();
            }
            _context.Configuration = config;
        }

        /// <summary>
        /// Leaves _context null, so the first member that needs a configuration creates a default
        /// one.
        /// </summary>
        internal unsafe Block(CProgramBlock* ptr, IDomain app) {
            pInner = ptr;
            _app = app;
        }
        #endregion

        /// <summary>
        /// Never returns null: a default context is created and kept on first read.
        /// </summary>
        internal ContextFlags Context {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return _context;
            }
        }

        private void ExplicitDispose() {
            Cleanup();
        }

        private void FinalizerDispose() {
            Cleanup();
        }

        #region Events

        public event BlockAssignmentChangedHandler OnAssignmentChanged;

        protected void raise_OnAssignmentChanged(string blockName)
        {
			// The handler is copied to a local first, so a handler removed between the null check
			// and the call cannot cause a null invocation.
			BlockAssignmentChangedHandler handler = OnAssignmentChanged;
			if (handler != null)
			{
				handler(blockName);
			}
        }
        #endregion

        #region Properties


        /// <summary>
        /// Reads the unsigned 16-bit value at byte offset 148 and reinterprets it as signed. For
        /// example, 0x8001 comes back as -32767.
        /// </summary>
        public virtual unsafe short BlockNumber
        {
            get 
            { 
                return (short)(*(ushort*)((byte*)pInner + 148)); 
            }
        }

        /// <summary>
        /// Version and Revision are the single bytes at offsets 150 and 151.
        /// BlockList.FindBlock(int, int) compares against the same byte 150.
        /// </summary>
        public virtual unsafe byte Version
        {
            get 
            {
                return *((byte*)pInner + 150);
            }
        }

        public virtual unsafe byte Revision
        {
            get 
            {
                return *((byte*)pInner + 151);
            }
        }

        /// <summary>
        /// The creation bytes sit as month at 152, day at 153 and year at 154, so these getters do
        /// not follow memory order.
        /// </summary>
        public virtual unsafe byte CreationYear
        {
            get
            {
                return *((byte*)pInner + 154);
            }
        }
        public virtual unsafe byte CreationMonth
        {
            get
            {
                return *((byte*)pInner + 152);
            }
        }
        public virtual unsafe byte CreationDay
        {
            get
            {
                return *((byte*)pInner + 153);
            }
        }


        /// <summary>
        /// The raw flag byte at offset 155. IsInterruptBlock, IsMainline and IsFixedExecution each
        /// test one bit of it.
        /// </summary>
        public virtual unsafe byte BlockTypeByte
        {
            get 
            {
                return *((byte*)pInner + 155);
            }
        }


        /// <summary>
        /// 16-bit fields at offsets 156 and 158, reinterpreted as signed in the same way as
        /// BlockNumber.
        /// </summary>
        public virtual unsafe short ExecutionTime
        {
            get {
                return (short)(*(ushort*)((byte*)pInner + 156));
            }
        }

        public virtual unsafe short MaxExecutionsPerCycle
        {
            get
            {
                return (short)(*(ushort*)((byte*)pInner + 158));
            }
        }

        /// <summary>
        /// CodeAddress and InitCodeAddress are 32-bit values read at offsets 160 and 164.
        /// </summary>
        public virtual unsafe Int32 CodeAddress
        {
            get
            {
                return *(int*)((byte*)pInner + 160);
            }
        }

        public virtual unsafe Int32 InitCodeAddress
        {
            get
            {
                return *(int*)((byte*)pInner + 164);
            }
        }

        /// <summary>
        /// True when the 16-bit field at offset 216 is nonzero. SpecialFunction returns the same
        /// field as a signed number.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsSpecialFunction()
        {
            return Convert.ToBoolean(*(ushort*)((byte*)pInner + 216));
        }

        public virtual unsafe short SpecialFunction
        {
            get
            {
                return (short)(*(ushort*)((byte*)pInner + 216));
            }
        }

        /// <summary>
        /// Both the getter and the setter resolve against the context's current configuration,
        /// creating a default context if none exists.
        /// </summary>
        public virtual string UserDescription {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return get_UserDescription (_context.Configuration);
            }
            set {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                set_UserDescription (_context.Configuration, value);
            }
        }

        /// <summary>
        /// Every read allocates a new list wrapper over the native word array at offset 340 of the
        /// block.
        /// </summary>
        public virtual unsafe UserDefinitionsList UserDefinitions
        {
            get
            {
                CProgramBlock* pBlock = pInner;
                return new UserDefinitionsList(_app, pBlock,
                    (CWordArray*)((byte*)pBlock + 340));
            }

        }



        /// <summary>
        /// Read-only, and resolved for the context's current configuration.
        /// </summary>
        public virtual string Initials {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return get_Initials (_context.Configuration);
            }
        }

        public virtual unsafe int InputCount {
            get {
                // Always asks for the Normal_Configuration count, whatever configuration the
                // context selects.
                return CProgramBlock_GetInputCount( pInner, ConfigurationTypeLegacy.Normal_Configuration );
            }
        }

        /// <summary>
        /// Passes the flag to native code as 1 or 0. The OutputCount property passes true, so it
        /// counts visible outputs only.
        /// </summary>
        public virtual unsafe int get_OutputCount([MarshalAs(UnmanagedType.U1)]bool visibleOnly) {
            return CProgramBlock_GetOutputCount(pInner, visibleOnly ? 1 : 0);
        }
        public virtual int OutputCount {
            get {
                return get_OutputCount(true);
            }
        }

        /// <summary>
        /// Retrieves a list of inputs or optionable parameters.
        /// </summary>
        /// <param name="config">The configuration.</param>
        /// <param name="includeParameters"> if set to <c>true</c> optionable parameters will be included.</param>
        public InputList get_InputList(ConfigType config, [MarshalAs(UnmanagedType.U1)]bool includeParameters) {
            ContextFlags context = null;
            try {
                // The requested configuration goes onto a copy of this block's context rather than
                // onto _context, so parameterless members keep their own configuration.
                context = new ContextFlags(this.Context);
                context.Configuration = config;
                return new InputList(_app, this, context, includeParameters);
            } finally {
                IDisposable disposable = context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
            }
        }

        /// <summary>
        /// Retrieves a list of inputs or optionable parameters.
        /// </summary>
        /// <param name="includeParameters">if set to <c>true</c> [include parameters].</param>
        public InputList get_InputList([MarshalAs(UnmanagedType.U1)]bool includeParameters) {
            if (_context == null) {
                _context = new ContextFlags();
            }
            return get_InputList(_context.Configuration, includeParameters);
        }

        /// <summary>
        /// Gets the input list.
        /// </summary>
        /// <param name="config">The configuration.</param>
        /// <returns></returns>
        public InputList get_InputList(ConfigType config) {
            return get_InputList(config, false);
        }

        /// <summary>
        /// Uses the current configuration and leaves out optionable parameters.
        /// </summary>
        public InputList InputList {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return get_InputList(_context.Configuration, false);
            }
        }

        /// <summary>
        /// Gets a list of block output configurations.
        /// </summary>
        /// <param name="config">The configuration.</param>
        /// <param name="includeHiddenPorts">If true, all outputs (hidden and visible) are returned, otherwise
        /// only visible outputs are returned.</param>
        /// <returns></returns>
        public OutputList get_OutputList(ConfigType config, [MarshalAs(UnmanagedType.U1)]bool includeHiddenPorts) {
            ContextFlags context = null;
            try {
                // The configuration override is applied to a copy of Context, the same way as in
                // get_InputList.
                context = new ContextFlags(this.Context);
                context.Configuration = config;
                return new OutputList(_app, this, context, includeHiddenPorts);
            } finally {
                IDisposable disposable = context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
            }
        }

        /// <summary>
        /// Gets the output list.
        /// </summary>
        /// <param name="config">The configuration.</param>
        /// <returns></returns>
        public OutputList get_OutputList(ConfigType config) {
            return get_OutputList(config, false);
        }

        /// <summary>
        /// Gets the output list.
        /// </summary>
        /// <param name="includeHiddenPorts">if set to <c>true</c> [include hidden ports].</param>
        /// <returns></returns>
        public OutputList get_OutputList([MarshalAs(UnmanagedType.U1)]bool includeHiddenPorts) {
            if (_context == null) {
                _context = new ContextFlags();
            }
            return get_OutputList(_context.Configuration, includeHiddenPorts);
        }

        /// <summary>
        /// Uses the current configuration and includes visible outputs only.
        /// </summary>
        public OutputList OutputList {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                ConfigType config = _context.Configuration;
                return get_OutputList(config, false);
            }
        }

        /// <summary>
        /// Gets the list of user parameters.
        /// </summary>
        /// <param name="config">The configuration.</param>
        /// <returns>ParameterList.</returns>
        public ParameterList get_ParameterList(ConfigType config) {
            ContextFlags context = null;
            try {
                // Uses the same copy-and-override step as the input and output lists.
                context = new ContextFlags(this.Context);
                context.Configuration = config;
                return new ParameterList(_app, this, context);
            } finally {
                IDisposable disposable = context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
            }
        }

        /// <summary>
        /// Gets the list of user parameters.
        /// </summary>
        /// <returns></returns>
        public ParameterList ParameterList {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return get_ParameterList(_context.Configuration);
            }
        }



        /// <summary>
        /// Reads and writes visibility for the context's current configuration.
        /// </summary>
        public virtual bool Visible {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return get_Visible (_context.Configuration);
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                set_Visible (_context.Configuration, value);
            }
        }

        /// <summary>
        /// Applies config to a copy of the context and asks native code for the strategy under that
        /// copy's NativeConfiguration. The result wraps the native pointer, the value cast to
        /// short, and the copied context.
        /// </summary>
        public virtual unsafe ExecutionStrategy get_ExecutionStrategy(ConfigType config) {
            if (_context == null) {
                _context = new ContextFlags();
            }
            ContextFlags context = new ContextFlags(_context);
            context.Configuration = config;
            return new ExecutionStrategy(pInner,
                (short)CProgramBlock_GetExecutionStrategy(pInner, context.NativeConfiguration, 0),
                context);
        }


        public virtual ExecutionStrategy ExecutionStrategy {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                // A context left at NA falls back to FileConfiguration, so the strategy is always
                // read for a concrete configuration.
                if (_context.Configuration == ConfigType.NA) {
                    return get_ExecutionStrategy(ConfigType.FileConfiguration);
                } else {
                    if (_context == null) {
                        _context = new ContextFlags();
                    }
                    return get_ExecutionStrategy (_context.Configuration);
                }
            }
        }


        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool get_IsAssigned(ConfigType config) {
            // A nonzero native result means assigned. config is converted to the legacy enum by
            // its numeric value.
            return Convert.ToBoolean(CProgramBlock_GetAssigned(pInner, (ConfigurationTypeLegacy)config));
        }

        public virtual bool IsAssigned {
            [return: MarshalAs(UnmanagedType.U1)]
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return get_IsAssigned (_context.Configuration);
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                set_IsAssigned (_context.Configuration, value);
            }
        }

        /// <summary>
        /// Writes the assignment natively for config. Only a change to Normal_Configuration marks
        /// the document modified, but the domain is told about the assignment change for every
        /// configuration.
        /// </summary>
        public virtual unsafe void set_IsAssigned(ConfigType config, [MarshalAs(UnmanagedType.U1)]bool value) {
            CProgramBlock_SetAssigned(pInner, (ConfigurationTypeLegacy)config, value ? 1 : 0);
            if (config == ConfigType.Normal_Configuration) {
                CFCAdminDoc_SetModified(_app.GetDocument(), 1);

            }
			((Domain)_app).NotifyBlockAssignmentChanged(BlockName);
        }


        public bool IsExpanded
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return _isExpanded;
            }
            [param: MarshalAs(UnmanagedType.U1)]
            set
            {
                _isExpanded = value;
            }
        }

        /// <summary>
        /// The single byte at offset 244 widened to int, so the value is 0 to 255.
        /// </summary>
        public virtual unsafe int GroupNumber
        {
            get
            {
                return *((byte*)pInner + 244);
            }
        }

        /// <summary>
        /// Returns the block's position in the native execution table for config, evaluated on a
        /// context copy as get_ExecutionStrategy does.
        /// </summary>
        public virtual unsafe int get_ExecutionStrategyIndex(ConfigType config) {
            if (_context == null) {
                _context = new ContextFlags();
            }
            ContextFlags context = new ContextFlags(_context);
            context.Configuration = config;
            return CProgramBlock_GetExecutionTableIndex(pInner, context.NativeConfiguration);
        }


        public virtual int ExecutionStrategyIndex {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                // NA falls back to FileConfiguration, as in ExecutionStrategy.
                if (_context.Configuration == ConfigType.NA) {
                    return get_ExecutionStrategyIndex(ConfigType.FileConfiguration);
                } else {
                    if (_context == null) {
                        _context = new ContextFlags();
                    }
                    return get_ExecutionStrategyIndex (_context.Configuration);
                }
            }
        }


        #endregion

        #region Methods
        /// <summary>
        /// Needs both configured inputs and a nonzero execution strategy for config. The strategy
        /// is only fetched when the inputs check passes.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsConfigured(ConfigType config)
        {
            bool isConfigured = AreInputsConfigured(config);
            if (isConfigured && (this.get_ExecutionStrategy(config).Value == 0))
            {
                isConfigured = false;
            }
            return isConfigured;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsInterruptBlock() {
            // Tests bit 0 of byte 155. For example, 0x0B has bit 0 set, so the block counts as an
            // interrupt block.
            byte blockType = *((byte*)pInner + 155);
            return Convert.ToBoolean(blockType & 0x01);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe virtual bool IsFixedExecution() {
            // Tests bit 3 of byte 155. For 0x0A (binary 1010), this test and IsMainline are true
            // while IsInterruptBlock is false.
            byte blockType = *((byte*)pInner + 155);
            return Convert.ToBoolean((0xff & blockType) >> 3 & 0x01);
        }


        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsMainline()
        {
            // Tests bit 1 of byte 155.
            byte blockType = *((byte*)pInner + 155);
            return Convert.ToBoolean((0xff & blockType) >> 1 & 0x01);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsVisible() {
            if (_context == null) {
                _context = new ContextFlags();
            }
            return IsVisible (_context.Configuration);
        }

        /// <summary>
        /// Returns null when native code finds no input with that number. Otherwise it returns a
        /// new BlockInput that receives this block's own _context instance, not a copy.
        /// </summary>
        public virtual unsafe IBlockIO FindInput(int inputNumber) {
            CProgramBlockInput* pNative = CProgramBlock_GetInputByNumber(pInner, inputNumber);
            if (pNative != null) {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return new BlockInput(pNative, _app, this, _context);
            }
            return null;    // Not found
        }

        internal virtual IBlockIO FindParameter(string paramName, [MarshalAs(UnmanagedType.U1)]bool usePartialName)
        {
            return FindInput(paramName, usePartialName);
        }

        
        public virtual IBlockIO FindParameter(int paramNumber) {
            return FindInput(paramNumber);
        }

        public virtual IBlockIO FindParameter(string paramName) {
            return FindInput(paramName);
        }
        
        /// <summary>
        /// Output counterpart of FindInput, with the same null result and shared context.
        /// </summary>
        public virtual unsafe IBlockIO FindOutput(int outputNumber) {
            CProgramBlockOutput* pNative = CProgramBlock_GetOutputByNumber(pInner, outputNumber);
            if (pNative != null) {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return new BlockOutput(pNative, _app, this, _context);
            }
            return null;    // Not found
        }


        /// <summary>
        /// Wraps an already-resolved native input pointer. A null pointer gives null.
        /// </summary>
        public virtual unsafe IBlockIO GetInput(CProgramBlockInput* input) {
            if (input != null) {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return new BlockInput(input, _app, this, _context);
            }
            return null;
        }

        public virtual IBlockIO GetInput(int inputNumber) {
            return FindInput(inputNumber);
        }

        public virtual IBlockIO GetInput(string inputName) {
            return FindInput(inputName);
        }

        public virtual IBlockIO GetParameter(int paramNumber)
        {
            return GetInput(paramNumber);
        }

        public virtual IBlockIO GetParameter(string paramName)
        {
            return GetInput(paramName);
        }

        public virtual IBlockIO GetOutput(int outputNumber) {
            return FindOutput(outputNumber);
        }

        public virtual IBlockIO GetOutput(string outputName) {
            return FindOutput(outputName);
        }

        /// <summary>
        /// Inputs and parameters are both resolved through GetInput, so parameter numbers share the
        /// input numbering. Any other port type yields null.
        /// </summary>
        public virtual IBlockIO GetPort(int portNumber, PortType portType) {
            switch (portType)
            {
                case PortType.PORT_INPUT:
                case PortType.PORT_PARAMETER:
                    return GetInput(portNumber);

                case PortType.PORT_OUTPUT:
                    return GetOutput(portNumber);

                default:
                    return null;
            }
        }

        public virtual IBlockIO GetPort(string portName, PortType portType) {
            switch( portType )
            {
                case PortType.PORT_INPUT:
                case PortType.PORT_PARAMETER:
                    return GetInput(portName);
                case PortType.PORT_OUTPUT:
                    return GetOutput(portName);
                default:
                    return null;
            }
        }

        /// <summary>
        /// SetupCfg0 is editable unless the block is fixed-execution or mainline. OnlineCfg1 also
        /// requires controller state Resolved and the byte at offset 352 of the native document to
        /// be at least 3. Any other configuration returns false. For example, a flag byte of 0x02
        /// marks the block mainline, so both cases return false.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsExecutionStrategyEditable(ConfigType config) {
            switch (config)
            {
                case ConfigType.SetupCfg0:
                    return (!IsFixedExecution() && !IsMainline());

                case ConfigType.OnlineCfg1:
                    CFCAdminDoc* pDoc = _app.GetDocument();
                    if (((Domain)_app).CurrentControllerState.State == DeviceState.Resolved
                        && *((byte*)pDoc + 352) >= 3)
                    {
                        return (!IsFixedExecution() && !IsMainline());
                    }
                    return false;
                default:
                    return false;
            }
        }
		

		public virtual unsafe void PurchaseBlock()
		{
			// Writes 1 into the 32-bit field at offset 336 of the native block, then asks the
			// domain's security object to record the purchase for this block number.
			CProgramBlock* tBlock = this.pInner;

            *((int*)((byte*)tBlock + 336)) = 1;

			((Domain)_app).Security.PurchaseBlock(this.BlockNumber);
		}

		public unsafe void SetExecutionOrder(ConfigType config, int order)
		{
			// Writes the execution table index for config directly. Unlike set_IsAssigned, it
			// neither marks the document modified nor raises a notification.
			CProgramBlock_SetExecutionTableIndex(pInner, (ConfigurationTypeLegacy)config, order);
		}

        #region ccTool Required methods
        /// <summary>
        /// Exposes the native pointer so BlockList can copy and remove blocks.
        /// </summary>
        internal unsafe CProgramBlock* WrappedBlock { get { return pInner; } }

        /// <summary>
        /// Copies the wizard's native block into the block this wrapper points at.
        /// BlockList.AddBlock uses this.
        /// </summary>
        internal unsafe void CopyFromWizard( CProgramBlock* block )
        {
            CProgramBlock_Copy(pInner, block);
        }


        [return: MarshalAs(UnmanagedType.U1)]
        internal virtual unsafe bool AreInputsConfigured(ConfigType config)
        {
            return Convert.ToBoolean(CProgramBlock_AreInputsConfigured(pInner, (ConfigurationTypeLegacy)config));
        }

        [return: MarshalAs(UnmanagedType.U1)]
        internal virtual bool AreInputsConfigured()
        {
            if (_context == null) {
                _context = new ContextFlags();
            }
            return AreInputsConfigured (_context.Configuration);
        }

        /// <summary>
        /// Disposes the current context if it is disposable, then stores a new ContextFlags built
        /// from the argument, so the block never holds the caller's instance. BlockList passes its
        /// shared context to every block it hands out through this method.
        /// </summary>
        internal void SetContext( ContextFlags context )
        {
            if (_context != null) {
                IDisposable disposable = _context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
            }
            this._context = new ContextFlags(context);
        }

        /// <summary>
        /// Creates a default context first if none exists, then reports its configuration.
        /// </summary>
        internal ConfigType Configuration {
            get {
                if (_context == null) {
                    _context = new ContextFlags();
                }
                return _context.Configuration;
            }
        }

        #endregion

        [return: MarshalAs(UnmanagedType.U1)]
        internal unsafe bool IsPremium()
        {
            // True when the 32-bit value at offset 248 is nonzero.
            return Convert.ToBoolean(*(int*)((byte*)pInner + 248));
        }
        #endregion

        #region IDisposable
        /// <summary>
        /// Used by both dispose paths. It disposes the context and drops the domain and native
        /// pointer, but the native block itself is not freed here.
        /// </summary>
        private unsafe void Cleanup() {
            if (_context != null) {
                IDisposable disposable = _context as IDisposable;
                if (disposable != null) {
                    disposable.Dispose();
                }
                _context = null;
            }

            _app = null;
            pInner = null;
        }

        //
        // METHOD: Dispose
        //
        // PURPOSE: Implicit clean-up
        //
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)]bool disposing)
        {
            // Both branches end in Cleanup; disposing only decides which private wrapper runs it.
            if (disposing)
            {
                ExplicitDispose();
                return;
            }
            FinalizerDispose();
        }
        public void Dispose() {
            // Call Dispose(true) when user expressly calls Dispose.
            Dispose(true);
            // SuppressFinalize stops the runtime from finalizing this object after Cleanup has
            // already run.
            GC.SuppressFinalize (this);
        }
        #endregion
    }
}
