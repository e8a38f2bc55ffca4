/*
 * Keeps, in managed objects, the per-block and per-port data of the engine. Each NativeBlock and
 * NativePort allocates its CProgramBlock or CProgramBlockIO through NativeHeap under itself, and
 * writes the fixed definition into that memory at byte offsets where the wrappers read it.
 * NativeHeap.Get can then find the managed object again from the pointer, as CheckExecution does.
 * Settings that differ per configuration live in BlockState and PortState objects, kept in
 * dictionaries keyed by the configuration's integer value. Those objects are created the first
 * time a configuration is asked for. CopyState moves one configuration's settings onto another for
 * the block, its diagram origin and all its ports.
 */
using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// What the native engine kept per block: the fixed block definition, written into the
    /// CProgramBlock memory where the wrappers read it, and the per-configuration settings.
    /// </summary>
    internal sealed unsafe class NativeBlock
    {
        internal readonly CProgramBlock* Ptr;
        internal readonly NativeDoc Doc;
        internal string Name = string.Empty;
        internal string TypeName = string.Empty;
        internal string Properties = string.Empty;
        internal object Source;                     // the Device (005) block it was made from
        internal readonly List<NativePort> Inputs = new List<NativePort>();
        internal readonly List<NativePort> Outputs = new List<NativePort>();
        /// <summary>
        /// Keyed by (int)ConfigType; a configuration gets an entry only when State first asks for
        /// it.
        /// </summary>
        private readonly Dictionary<int, BlockState> _states = new Dictionary<int, BlockState>();

        internal NativeBlock(NativeDoc doc, short number, string name, byte version, byte revision, DateTime date,
                             byte typeByte, short executionTime, short maxExecutions, short specialFunction)
        {
            Doc = doc;
            Name = name ?? string.Empty;
            // The memory must exist before the byte writes below, and registering it under this
            // object lets the pointer lead back to this NativeBlock.
            Ptr = NativeHeap.New<CProgramBlock>(this);
            byte* p = (byte*)Ptr;
            *(ushort*)(p + 148) = (ushort)number;
            p[150] = version;
            p[151] = revision;
            p[152] = (byte)date.Month;
            p[153] = (byte)date.Day;
            // Only the last two digits of the year are kept, after the month byte and the day
            // byte.
            p[154] = (byte)(date.Year % 100);
            p[155] = typeByte;
            *(ushort*)(p + 156) = (ushort)executionTime;
            *(ushort*)(p + 158) = (ushort)maxExecutions;
            *(ushort*)(p + 216) = (ushort)specialFunction;
            ((CProgramBlock*)Ptr)->m_iBlockType = (ushort)specialFunction;
            // A logger block (data logger, event recorder, frequency response) tells of its records by its attention.
            if (specialFunction == (short)EventType.DataLogger || specialFunction == (short)EventType.EventRecorder || specialFunction == (short)EventType.SSEBlockEvent)
            {
                ((CProgramBlock*)Ptr)->m_usAttentionType = (ushort)specialFunction;
                ((CProgramBlock*)Ptr)->pAttnBlk = NativeHeap.New<CAttnInfo>(this);
                ((CProgramBlock*)Ptr)->pAttnBlk->m_usBlockNumber = (ushort)number;
            }
            ((CProgramBlock*)Ptr)->nMaxEsPerCycle = maxExecutions;
        }

        /// <summary>
        /// Reads back the two bytes written at offset 148, so it returns the short that was given
        /// to the constructor.
        /// </summary>
        internal short Number { get { return (short)*(ushort*)((byte*)Ptr + 148); } }

        /// <summary>
        /// Lazily creates a default state: unassigned, visible and with ExecutionIndex -1. Readers
        /// therefore never get null, but every read adds an entry.
        /// </summary>
        internal BlockState State(ConfigType config)
        {
            BlockState state;
            if (!_states.TryGetValue((int)config, out state))
            {
                state = new BlockState();
                _states[(int)config] = state;
            }
            return state;
        }

        internal NativePort Port(int number, PortType type)
        {
            // Any type other than Output searches Inputs; Find returns null when no port has that
            // number.
            List<NativePort> list = type == PortType.Output ? Outputs : Inputs;
            return list.Find(p => p.Number == number);
        }

        /// <summary>Copies one configuration's settings of this block onto another.</summary>
        internal void CopyState(ConfigType from, ConfigType to)
        {
            // Both State calls create missing entries, so copying from a configuration never
            // touched resets the target to the defaults.
            State(to).CopyFrom(State(from));
            Basler.BESTCOMSPro.Device.IBlock source = Source as Basler.BESTCOMSPro.Device.IBlock;
            if (source != null) source.set_Origin(to, source.get_Origin(from));   // its place on the diagram, which the model keeps
            foreach (NativePort port in Inputs) port.State(to).CopyFrom(port.State(from));
            foreach (NativePort port in Outputs) port.State(to).CopyFrom(port.State(from));
        }
    }

    internal sealed class BlockState
    {
        internal bool Assigned;
        internal bool Visible = true;
        internal string UserDescription = string.Empty;
        internal string Initials = string.Empty;
        internal ushort ExecutionStrategy;
        internal DisplaySymbolType Symbol;
        /// <summary>
        /// The execution row that CheckExecution gets and sets; -1 until a row is given.
        /// </summary>
        internal int ExecutionIndex = -1;

        internal void CopyFrom(BlockState other)
        {
            Assigned = other.Assigned;
            Visible = other.Visible;
            UserDescription = other.UserDescription;
            Initials = other.Initials;
            ExecutionStrategy = other.ExecutionStrategy;
            Symbol = other.Symbol;
            ExecutionIndex = other.ExecutionIndex;
        }
    }

    /// <summary>A block input, parameter or output, over its CProgramBlockIO memory.</summary>
    internal sealed unsafe class NativePort
    {
        internal readonly CProgramBlockIO* Ptr;
        internal readonly NativeBlock Block;
        internal readonly int Number;
        internal readonly PortType Type;
        internal string Name = string.Empty;
        internal string ShortName = string.Empty;
        internal string EZName = string.Empty;
        internal object Source;                     // the Device (005) port it was made from
        private readonly Dictionary<int, PortState> _states = new Dictionary<int, PortState>();

        internal NativePort(NativeBlock block, int number, PortType type, string name, short dataType, bool parameter)
        {
            Block = block;
            Number = number;
            Type = type;
            Name = name ?? string.Empty;
            // ShortName starts equal to the full name; anything else must set it afterwards.
            ShortName = Name;
            Ptr = NativeHeap.New<CProgramBlockIO>(this);
            byte* p = (byte*)Ptr;
            // Only one byte holds the number, so 260 would be stored as 4.
            p[32] = (byte)number;
            *(int*)(p + 36) = dataType;
            *(int*)(p + 44) = parameter ? 1 : 0;
        }

        /// <summary>
        /// Created on first request per configuration, in the same way as NativeBlock.State.
        /// </summary>
        internal PortState State(ConfigType config)
        {
            PortState state;
            if (!_states.TryGetValue((int)config, out state))
            {
                state = new PortState();
                _states[(int)config] = state;
            }
            return state;
        }
    }

    /// <summary>
    /// The setting of a port in one configuration: what it is assigned to (another block's output,
    /// or a constant value) and its user description.
    /// </summary>
    internal sealed class PortState
    {
        internal bool Assigned;
        /// <summary>
        /// Both are -1 until the port is linked to another block's output.
        /// </summary>
        internal int SourceBlock = -1;
        internal int SourcePort = -1;
        internal int IntValue;
        internal float FloatValue;
        internal string UserDescription = string.Empty;
        internal string Initials = string.Empty;
        internal readonly List<System.Drawing.Point> Bends = new List<System.Drawing.Point>();   // the link's connection points

        internal void CopyFrom(PortState other)
        {
            Assigned = other.Assigned;
            SourceBlock = other.SourceBlock;
            SourcePort = other.SourcePort;
            IntValue = other.IntValue;
            FloatValue = other.FloatValue;
            UserDescription = other.UserDescription;
            Initials = other.Initials;
            // The list is readonly, so it is cleared and refilled rather than replaced; each state
            // keeps its own list holding the same points.
            Bends.Clear();
            Bends.AddRange(other.Bends);
        }
    }
}
