using System;
using System.Collections.Generic;
using Basler.BESTCOMSPro.Utilities;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Represents a single Numeric Value used by the 
    /// BESTCOMSPro application.<para />
    /// </summary>
    /// <example>
    /// <summary>Retrieve the description of the specified NumericValue</summary>
    /// <code>
    /// // Note: Domain is a child of a protected base class, hence why we're calling from inside 
    /// // the assembly. Normally you would not use the using statement inside a method.
    /// using(Domain bestcomsPro = new Domain()) {
    ///    System.Collections.Generic.IEnumerator&lt; ProgramLogicBlock &gt; allMathFunctionBlocks = ((System.Collections.Generic.IEnumerable&lt; ProgramLogicBlock &gt;)bestcomsPro.AllLogicBlocks).GetEnumerator();
    ///    try {
    ///       while(allMathFunctionBlocks.MoveNext()) {
    ///          ProgramLogicBlock block = allMathFunctionBlocks.Current;
    ///          ImplicitProgrammingLogicType funType = block.LogicType;
    ///          ((Domain)block.App).SendMessageToStatusBar(string.Format("Searching for NumericValue in {0}{1}",funType.Name,Environment.NewLine));
    ///          if (funType.Name == "MathFunctions") {
    ///             MathFunctionsInstance instance = (MathFunctionsInstance)((ImplicitProgrammingLogicInstance)block.ExecutionList[0]);
    ///             NumericValue firstCoeff = (NumericValue)instance.FunctionArgument(0);
    ///             ((Domain)block.App).SendMessageToStatusBar(firstCoeff.ToString());
    ///          }
    ///       }
    ///    } finally {
    ///       if (allMathFunctionBlocks != null) {
    ///          allMathFunctionBlocks.Dispose();
    ///       }
    ///    }
    ///    Logger.LogMessage("All Done!");
    ///    bestcomsPro.ClearStatusBarPanes();
    /// }
    /// </code>
    /// </example>
    public partial class NumericValue : IDisposable {
        private unsafe CNumberIO* pInner;
        private IODataType _dataType;
        private NumericContext _context;
        private bool _createdLocally;
        private double _ratedValue;
        private string _units;
        private bool _useRatedValue;

        internal int ByteCount
        {
            get
            {
                switch ((ushort)DataType)
                {
                    case 0:
                    case 2:
                    case 3:
                        return 2;
                }
                return 4;
            }
        }

        internal IODataType DataType {
            get { return _dataType; }
            set { _dataType = value; }
        }

        internal unsafe CNumberIO* WrappedValue {
            get { return pInner; }
        }

        internal NumericContext Context {
            get { return _context; }
        }

        /// <summary>
        /// Gets the value of this NumericValue as an integer.
        /// </summary>
        public unsafe int IntegerValue {
            get {
                if (pInner != null) {
                    return *(int*)((nint)pInner + 4);
                }
                return 0;
            }
        }

        /// <summary>
        /// Gets the value of this NumericValue as a float.
        /// </summary>
        public unsafe float FloatValue
        {
            get
            {
                if (pInner != null)
                {
                    return *(float*)((nint)pInner + 8);
                }
                return 0f;
            }

        }

        /// <summary>
        /// Overrides the Rated Value of a numeric value
        /// </summary>
        public double RatedValue {
            get { return _ratedValue; }
            set { _ratedValue = value; }
        }

        /// <summary>
        /// Gets/Sets the label used for this numeric value
        /// </summary>
        public string Units {
            get { return _units; }
            set { _units = value; }
        }

        /// <summary>
        /// Determines whether the numeric value uses the rated value or the raw value
        /// </summary>
        public bool UseRatedValue {
            get { return _useRatedValue; }
            set { _useRatedValue = value; }
        }

        #region IDisposable Members =========================================================
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                this.hte();
                return;
            }
            htf();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
