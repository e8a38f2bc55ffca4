using System;
using System.Collections.Generic;
using System.Runtime.ExceptionServices;
using System.Runtime.InteropServices;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App {
    /// <summary>
    /// Represents an Connection Point, which is a point on a balloon where a line
    /// will be drawn to connection two balloons.
    /// </summary>
    public class ConnectionPoint {
        #region Ctors, Dtors ===============================================================

        /// <summary>
        /// Constructs a new connection point object.
        /// </summary>
        /// <param name="X">The X coordinate</param>
        /// <param name="Y">The Y coordinate</param>
        internal ConnectionPoint(int X, int Y) {
            _x = X;
            _y = Y;
        }

        #endregion

        #region Fields =====================================================================

        private int _x;
        private int _y;

        #endregion

        #region Methods ====================================================================

        /// <summary>
        /// Overridden to return the X and Y values in string format.
        /// </summary>
        /// <returns></returns>
        public override string ToString() {
            return String.Format("", _x, _y);
        }

        #endregion

        #region Properties =================================================================

        /// <summary>
        /// Gets the X (horizontal) value.
        /// </summary>
        public int X { get { return _x; } }

        /// <summary>
        /// Gets the Y (vertical) value.
        /// </summary>
        public int Y { get { return _y; } }

        #endregion
        
    }

    /// <summary>
    /// Represents a wrapper around the Connection Points List object
    /// used to store a list of pixel coordinates for the drawn port connections.
    /// </summary>
    public partial class ConnectionPointsList : LegacyListWrapper<ConnectionPoint> {


        #region Fields =====================================================================

        private unsafe CObArray* _connectionPoints;
        private unsafe CProgramBlockInput* _input;
        private ConfigType _config;
        private ConfigurationTypeLegacy _nativeConfig;

        #endregion

        #region Methods ====================================================================

        /// <summary>
        /// Returns true if the specified index is less than the size of this list.
        /// </summary>
        /// <param name="index">The index to examine.</param>
        /// <returns>True if there are more elements in the list, false otherwise.</returns>
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe override bool MoreEntries(int index) {
            return index < this.Count();
        }

        /// <summary>
        /// Returns a string representation of this instance.
        /// </summary>
        /// <returns>A text string representing this instance.</returns>
        public unsafe override string ToString() {
            string text = string.Empty;
            if (_connectionPoints != null) {
                for (int i = 0; i < _connectionPoints->nUpperBound; i++) {
                    text += GetEntry(ref i).ToString();
                    text += ", ";
                }
            }
            return text;
        }

        #endregion
        
        
        /// <summary>
        /// Gets the number of connection points (pixel coordinates for connections) that will
        /// be between the balloons that this instance is used for.
        /// </summary>
        /// <summary>The points are kept as x, y pairs of ints in the array's data.</summary>
        public unsafe override ConnectionPoint GetEntry(ref int index) {
            return new ConnectionPoint(_connectionPoints->pData[2 * index], _connectionPoints->pData[2 * index + 1]);
        }

        public unsafe int Count() {
            if (_connectionPoints != null) {
                return _connectionPoints->nUpperBound;
            }
            return 0;
        }

        internal ConfigType ViewConfiguration
        {
            get { return _config; }
            set
            {
                _config = value;
                _nativeConfig = (ConfigurationTypeLegacy)value;
            }
        }

        private unsafe void OnDisposing() {
            _connectionPoints = null;
            _input = null;
        }

        private unsafe void OnFinalizing()
        {
            _connectionPoints = null;
            _input = null;
        }
        [HandleProcessCorruptedStateExceptions]
        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    OnDisposing();
                }
                finally
                {
                    base.Dispose(true);
                }
                return;
            }
            try
            {
                OnFinalizing();
            }
            finally
            {
                base.Dispose(false);
            }

        }
    }
}
