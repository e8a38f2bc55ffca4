using System;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Settings used by NumericValue objects. 
    /// </summary>
    public class NumericContext : ContextFlags, IDisposable {

        #region Fields =====================================================================

        private NumberBaseType _defaultBase;
        private NumberBaseType _displayBase;
        private EngineeringUnits _engUnits;

        #endregion

        #region Ctors, Dtors ===============================================================

        /// <summary>
        /// Initializes a new instance of the NumericContext class.
        /// </summary>
        internal NumericContext() {
            _engUnits = new EngineeringUnits();
        }

        /// <summary>
        /// Initializes a new instance of the NumericContext class.
        /// Initialized by using the values of the specifiied NumericContext instance.
        /// </summary>
        /// <param name="copy">The NumericContext to copy.</param>
        internal NumericContext(NumericContext copy) {
            _engUnits = null;
            this.Configuration = copy.Configuration;
            _defaultBase = copy._defaultBase;
            _displayBase = copy._displayBase;
            this.EngUnits = copy._engUnits;
            this.PropagateOutputDescriptions = copy.PropagateOutputDescriptions;
            this.ShowEngineeringUnits = copy.ShowEngineeringUnits;
        }

        /// <summary>
        /// Intialized an instance of the NumericContext class.
        /// Initialized with data from the specified ContextFlags instance.
        /// </summary>
        /// <param name="context">The context to use to init this instance of NumericContext.</param>
        internal NumericContext(ContextFlags context)
            : base(context) {
                _engUnits = null;
        }

        #endregion

        #region Methods ====================================================================

        /// <summary>
        /// Overwrite the existing Engineering Units with the specified units.
        /// </summary>
        /// <param name="units">The units to set.</param>
        internal unsafe void SetEngineerUnits(CEngineerUnits* units) {
            _engUnits = new EngineeringUnits(units);
        }

        #endregion

        private void OnDisposing() {
            EngineeringUnits units = _engUnits;
            if (units != null)
            {
                ((IDisposable)units).Dispose();
                _engUnits = null;
            }

        }
        private void OnFinalizing() {
            EngineeringUnits units = _engUnits;
            if (units != null)
            {
                ((IDisposable)units).Dispose();
                _engUnits = null;
            }

        }
        #region Properites =================================================================

        /// <summary>
        /// Gets or Sets the Default Number Base used when several paramters are used in
        /// the same Logic Function or Math Function block.
        /// </summary>
        public NumberBaseType DefaultBase {
            get { return _defaultBase; }
            set { _defaultBase = value; }
        }

        /// <summary>
        /// Gets or Sets the Basis for displaying Numeric Value numbers. Affects what number
        /// base is shown in the tooltip description, propagated output descriptions, and
        /// .SEL file entries.
        /// </summary>
        public NumberBaseType DisplayBase {
            get { return _displayBase; }
            set { _displayBase = value; }
        }

        /// <summary>
        /// Gets the Engineering Units that will be used in calculating the NumericValue outputs.
        /// </summary>
        /// <remarks>
        /// <para>
        /// Note: In most cases, only the NumericValue gets access to this. You should only really
        /// need to get or set this if you're manipulating Output expressions in an instance of
        /// the Math Functions ProgramBlock.
        /// </para>
        /// </remarks>
        public unsafe EngineeringUnits EngUnits
        {
            get { return _engUnits; }
            set
            {
                if (value != null)
                {
                    _engUnits = new EngineeringUnits(value);
                    return;
                }
                CEngineerUnits* memory = (CEngineerUnits*)Module1.@new(20u);
                CEngineerUnits* units = null;
                bool constructed = false;
                try {
                    if (memory != null) {
                        units = Module1.ConstructEngineerUnits(memory);
                    }
                    constructed = true;
                }
                finally {
                    if (!constructed) {
                        Module1.___CxxCallUnwindDelDtor((delegate*<void*, void>)(&Module1.OperatorDelete), memory);
                    }
                }
                _engUnits = new EngineeringUnits(units);
                
            }
        }

        #endregion

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)]bool disposing) {
            if (disposing) {
                OnDisposing();
            }
            else {
                OnFinalizing();
            }
        }
        public void Dispose() {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

    }
}
