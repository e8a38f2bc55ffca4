using System;
using Basler.BESTCOMSPro.Utilities;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.DataLibrary;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Represents the Execution Strategy for a Program Logic block. The Execution
    /// Strategy is used to change the execution behavior for a block regardless of
    /// the port assignment (external activation).
    /// </summary>
    public class ExecutionStrategy : IFormattable, IDisposable {
        #region Ctors, Dtors ===============================================================


        internal unsafe ExecutionStrategy(CProgramBlock* block, short executionStrategy, ContextFlags context) {
            _block = block;
            _executionStrategy = executionStrategy;
            _context = context;
        }

        #endregion

        #region Fields =====================================================================

        /// <summary>The strategy of a block chosen for execution whose slots are not yet set.</summary>
        public const short Execute = 0;

        private unsafe CProgramBlock* _block;
        private short _executionStrategy;
        private ContextFlags _context;

        #endregion

        #region Methods ====================================================================

        /// <summary>
        /// Returns true if the block is (or will be) set to be a mainline executed block.
        /// This means that BESTCOMSPro will execute the block once per mainline execution.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsMainLineExecute() {
            return System.Convert.ToBoolean((ushort)(_executionStrategy & 0x100) >> 8);
        }

        /// <summary>
        /// Returns true if the block's mainline execute setting is set to unlocked (default value),
        /// false if it is set to locked. Locked means that a DIGITAL_ASSGN or another Exec Strategy
        /// assignment will not *temporarily* reconfigure this instance.
        /// </summary>
        /// <returns></returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsMainLineExecuteLocked() {
            return System.Convert.ToBoolean((ushort)_executionStrategy >> 15);
        }

        /// <summary>
        /// Returns string representing the value of this instance as seen by 
        /// the Logic Engine. Typically this is a long binary number (e.g. 0110110010).
        /// </summary>
        /// <returns>The Native value as a string.</returns>
        public virtual string ToString(string format, IFormatProvider provider) {
            return _executionStrategy.ToString(format, provider);
        }

        /// <summary>
        /// Returns string representing the value of this instance as seen by 
        /// the Logic Engine. Typically this is a long binary number (e.g. 0110110010).
        /// </summary>
        /// <returns>The Native value as a string.</returns>
        public virtual string ToString(string format) {
            return _executionStrategy.ToString(format);
        }

        /// <summary>
        /// Returns string representing the value of this instance as seen by 
        /// the Logic Engine. Typically this is a long binary number (e.g. 0110110010).
        /// </summary>
        /// <returns>The Native value as a string.</returns>
        public override string ToString() {
            return String.Format("{0}", _executionStrategy);
        }

        #endregion
        
        #region Properties =================================================================

        /// <summary>
        /// Returns the value of this instance.
        /// </summary>
        public short Value { 
            get { return _executionStrategy; } 
        }

        /// <summary>
        /// Gets the maximum number of times the block will execute per Logic Engine cycle.
        /// </summary>
        public unsafe int MaxExecutionsPerCycle {
            get { return _block->nMaxEsPerCycle; }
        }

        /// <summary>
        /// Gets the current number of times the block is allowed to execute per Logic Engine cycle.
        /// </summary>
        public unsafe int CurrentExecutionsPerCycle {
            get {
                ushort strat = Module1.ProgramBlockGetExecutionStrategy(_block, _context.NativeConfiguration, 0);
                ushort count = 0;
                for (int i = 0; i < 16; i++) {
                    if ((strat & (1 << i)) != 0) {
                        count++;
                    }
                }
                return count;
            }
        }

        #endregion

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
        }
        public void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
