/*
 * Block's name, type, descriptions, visibility and execution strategy are read and written on the
 * engine's NativeBlock, which NativeHeap resolves from the wrapped pointer. The static
 * CProgramBlock_ and CFCAdminDoc_ helpers do the same for raw block pointers, turning legacy
 * configuration values into ConfigType. Setters of descriptions, strategy and the mainline bit
 * mark the document modified. Execution strategy is a 16-bit mask of slots that Slots builds and
 * both SetExecution methods rewrite.
 */
using System;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of Block: name, type and per-configuration settings, and the CProgramBlock /
    /// CFCAdminDoc helpers the block wrappers call, done on the engine's block model.
    /// </summary>
    public partial class Block
    {
        /// <summary>
        /// Each access does a fresh NativeHeap lookup from pInner, so nothing is cached between
        /// calls.
        /// </summary>
        private unsafe NativeBlock Model { get { return NativeHeap.Get<NativeBlock>(pInner); } }

        /// <summary>The domain the block belongs to, under the names the block classes use.</summary>
        protected Domain Domain { get { return (Domain)_app; } }
        protected IDomain _domain { get { return _app; } }

        public virtual string BlockName { get { return Model.Name; } }

        public virtual string BlockType { get { return Model.TypeName; } }

        public virtual string Properties { get { return Model.Properties; } }

        public virtual string get_UserDescription(ConfigType config) { return Model.State(config).UserDescription; }

        public virtual unsafe void set_UserDescription(ConfigType config, string value)
        {
            // A null description is stored as an empty string.
            Model.State(config).UserDescription = value ?? string.Empty;
            CFCAdminDoc_SetModified(_app.GetDocument(), 1);
        }

        public virtual string get_Initials(ConfigType config) { return Model.State(config).Initials; }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool get_Visible(ConfigType config) { return Model.State(config).Visible; }

        public virtual void set_Visible(ConfigType config, [MarshalAs(UnmanagedType.U1)] bool value) { Model.State(config).Visible = value; }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool IsVisible(ConfigType config) { return get_Visible(config); }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual unsafe bool IsPurchased() { return *((int*)((byte*)pInner + 336)) != 0; }

        public virtual IBlockIO FindInput(string inputName) { return FindInput(inputName, false); }

        internal virtual BlockInput FindInput(string inputName, [MarshalAs(UnmanagedType.U1)] bool usePartialName)
        {
            // FindPort returns the first port in list order that matches, and the result is mapped
            // back to a wrapper through the port's number.
            NativePort port = FindPort(Model.Inputs, inputName, usePartialName);
            return port == null ? null : (BlockInput)FindInput(port.Number);
        }

        public virtual IBlockIO FindOutput(string outputName)
        {
            return FindOutput(outputName, false);
        }

        internal virtual IBlockIO FindOutput(string outputName, [MarshalAs(UnmanagedType.U1)] bool usePartialName)
        {
            NativePort port = FindPort(Model.Outputs, outputName, usePartialName);
            return port == null ? null : FindOutput(port.Number);
        }

        private static NativePort FindPort(System.Collections.Generic.List<NativePort> ports, string name, bool usePartialName)
        {
            // A null name matches nothing; an empty name with usePartialName matches the first
            // port, since every name starts with it.
            if (name == null) return null;
            return ports.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)
                                   || string.Equals(p.ShortName, name, StringComparison.OrdinalIgnoreCase)
                                   || (usePartialName && p.Name.StartsWith(name, StringComparison.OrdinalIgnoreCase)));
        }

        /// <summary>
        /// The strategy is the mask of the sixteen slots the block executes in, bit 0 for slot 1 (slot
        /// numbers count from 0 here): its executions are spread evenly over the cycle from the chosen
        /// slot, or from its first slot when only their count is chosen.
        /// </summary>
        public virtual unsafe ExecutionStrategy SetExecutionSlot(ConfigType config, int slotNumber)
        {
            BlockState state = Model.State(config);
            // Math.Max keeps at least one execution, so a block with none gets one execution at
            // the chosen slot.
            state.ExecutionStrategy = Slots(slotNumber, Math.Max(1, get_ExecutionStrategy(config).CurrentExecutionsPerCycle));
            CFCAdminDoc_SetModified(_app.GetDocument(), 1);
            // The returned wrapper holds the mask just stored, cast to short.
            return new ExecutionStrategy(pInner, (short)state.ExecutionStrategy, Context);
        }

        public virtual unsafe ExecutionStrategy SetExecutionsPerCycle(ConfigType config, int executionsPerCycle, int slotNumber)
        {
            // Order matters: the count is stored first, and SetExecutionSlot then reads it back
            // and spreads it from slotNumber.
            SetExecutionsPerCycle(config, executionsPerCycle);
            return SetExecutionSlot(config, slotNumber);
        }

        public virtual unsafe ExecutionStrategy SetExecutionsPerCycle(ConfigType config, int executionsPerCycle)
        {
            BlockState state = Model.State(config);
            // Starts from the lowest set bit of the current mask; with no bit set the scan ends at
            // 16, which Slots wraps to slot 0.
            int first = 0;
            while (first < 16 && (state.ExecutionStrategy & (1 << first)) == 0) first++;
            state.ExecutionStrategy = Slots(first, executionsPerCycle);
            CFCAdminDoc_SetModified(_app.GetDocument(), 1);
            return new ExecutionStrategy(pInner, (short)state.ExecutionStrategy, Context);
        }

        private static ushort Slots(int first, int executions)
        {
            int mask = 0;
            // Executions are spaced 16/executions slots apart with integer division, wrapping at
            // 16. For example first 2 and 4 executions give bits 2, 6, 10 and 14 (0x4444), and
            // first 0 and 3 executions give bits 0, 5 and 10. Zero or negative counts give an
            // empty mask, and more than 16 executions repeat bits.
            for (int i = 0; i < executions; i++) mask |= 1 << ((first + i * 16 / executions) % 16);
            return (ushort)mask;
        }

        internal unsafe void ToggleMainline(ConfigType config)
        {
            BlockState state = Model.State(config);
            // XOR flips only bit 8 (0x100), leaving the slot bits as they are; calling twice
            // restores the mask.
            state.ExecutionStrategy ^= 0x100;
            CFCAdminDoc_SetModified(_app.GetDocument(), 1);
        }

        #region Engine helpers

        internal static unsafe void CFCAdminDoc_SetModified(CFCAdminDoc* doc, int modified)
        {
            NativeDoc model = NativeDoc.Of(doc);
            // A document with no model is ignored, and any nonzero modified value sets the flag.
            if (model != null) model.Modified = modified != 0;
        }

        private static unsafe NativeBlock Of(CProgramBlock* block) { return NativeHeap.Get<NativeBlock>(block); }

        /// <summary>
        /// The cast maps by integer value, so the legacy values must match ConfigType's numbering.
        /// </summary>
        private static ConfigType Config(ConfigurationTypeLegacy config) { return (ConfigType)(int)config; }

        internal static unsafe int CProgramBlock_GetAssigned(CProgramBlock* block, ConfigurationTypeLegacy config)
        {
            return Of(block).State(Config(config)).Assigned ? 1 : 0;
        }

        internal static unsafe void CProgramBlock_SetAssigned(CProgramBlock* block, ConfigurationTypeLegacy config, int assigned)
        {
            Of(block).State(Config(config)).Assigned = assigned != 0;
        }

        internal static unsafe ushort CProgramBlock_GetExecutionStrategy(CProgramBlock* block, ConfigurationTypeLegacy config, int unused)
        {
            return Of(block).State(Config(config)).ExecutionStrategy;
        }

        internal static unsafe int CProgramBlock_GetExecutionTableIndex(CProgramBlock* block, ConfigurationTypeLegacy config)
        {
            return Of(block).State(Config(config)).ExecutionIndex;
        }

        internal static unsafe void CProgramBlock_SetExecutionTableIndex(CProgramBlock* block, ConfigurationTypeLegacy config, int index)
        {
            Of(block).State(Config(config)).ExecutionIndex = index;
        }

        internal static unsafe int CProgramBlock_GetInputCount(CProgramBlock* block, ConfigurationTypeLegacy config)
        {
            // The count is the same for every configuration; config does not enter into it.
            return Of(block).Inputs.Count;
        }

        internal static unsafe int CProgramBlock_GetOutputCount(CProgramBlock* block, int visibleOnly)
        {
            // Every output is counted, whatever visibleOnly holds.
            return Of(block).Outputs.Count;
        }

        internal static unsafe CProgramBlockInput* CProgramBlock_GetInputByNumber(CProgramBlock* block, int number)
        {
            NativePort port = Of(block).Port(number, PortType.Input);
            // Returns null when the block has no port with that number.
            return port == null ? null : (CProgramBlockInput*)port.Ptr;
        }

        internal static unsafe CProgramBlockOutput* CProgramBlock_GetOutputByNumber(CProgramBlock* block, int number)
        {
            NativePort port = Of(block).Port(number, PortType.Output);
            return port == null ? null : (CProgramBlockOutput*)port.Ptr;
        }

        /// <summary>Every input of the block is assigned in the configuration.</summary>
        internal static unsafe int CProgramBlock_AreInputsConfigured(CProgramBlock* block, ConfigurationTypeLegacy config)
        {
            // TrueForAll holds on an empty list, so a block with no inputs counts as configured
            // (1).
            return Of(block).Inputs.TrueForAll(p => p.State(Config(config)).Assigned) ? 1 : 0;
        }

        /// <summary>Copies the wizard block's settings in every configuration onto this block.</summary>
        internal static unsafe void CProgramBlock_Copy(CProgramBlock* target, CProgramBlock* source)
        {
            NativeBlock to = Of(target), from = Of(source);
            // Missing models and copying a block onto itself do nothing.
            if (to == null || from == null || to == from) return;
            foreach (ConfigType config in new[] { ConfigType.File, ConfigType.RAM, ConfigType.FLASH })
            {
                // Only the File, RAM and FLASH configurations are copied: first the block's own
                // state, then each input's state.
                to.State(config).CopyFrom(from.State(config));
                foreach (NativePort port in from.Inputs)
                {
                    // Inputs are matched by number; a source input with no counterpart on the
                    // target is skipped, and outputs are not copied.
                    NativePort mine = to.Port(port.Number, PortType.Input);
                    if (mine != null) mine.State(config).CopyFrom(port.State(config));
                }
            }
        }

        #endregion
    }
}
