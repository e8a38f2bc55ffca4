/*
 * Describes a connection line drawn between two ports on a configuration diagram. The constructor
 * stores the ports, the list of intermediate connection points, the domain and the config type,
 * then Initialize reads visibility and orientation from the native data of the input end. Point
 * edits are forwarded to native routines through the diagram view the domain returns for this
 * link's config. Dispose releases the points list and drops references, after which the
 * point-editing methods can no longer reach the domain.
 */
using System;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Summary description for Link
    /// </summary>
    public class Link : ILink, IDisposable
    {
        #region Private Data

        private ConnectionPointsList _points;
        private IPort _startPoint;
        private IPort _endPoint;
        private bool _isConnectionPointSelected;
        private bool _visible;
        private int _selectedLineSegment;
        private IDomain _app;
        private Basler.BESTCOMSPro.Utilities.ConfigType _config;
        /// <summary>
        /// The same config value cast to the legacy enum the native calls take; it is set in
        /// Initialize.
        /// </summary>
        private ConfigurationTypeLegacy _nativeConfig;
        private LineOrientation _orientation;
        private IBlock _block;
        private IBlockIO _ioPort;

        #endregion

        #region Constructors/Destructor

        internal Link(IPort startPoint, ConnectionPointsList points, IPort endPoint, IDomain app, Basler.BESTCOMSPro.Utilities.ConfigType config)
        {
            _points = points;
            _startPoint = startPoint;
            _endPoint = endPoint;
            _app = app;
            _config = config;
            // Must run after the fields above are set, because it reads _config, _startPoint and
            // _endPoint.
            Initialize();
        }

        /// <summary>
        /// Called from both Dispose paths. The points list is disposed here, so a caller that kept
        /// the Points reference must not use it afterwards.
        /// </summary>
        private void Cleanup()
        {
            ConnectionPointsList list = _points;
            if (list != null)
            {
                ((IDisposable)list).Dispose();
                _points = null;
            }
            _startPoint = null;
            _endPoint = null;
            _block = null;
            _ioPort = null;
            _app = null;
        }

        #endregion

        #region Methods

        [return: MarshalAs(UnmanagedType.Bool)]
        public virtual unsafe bool AddSinglePoint()
        {
            // Uses the same native call as AddMultiplePoints with a count of 1; any nonzero native
            // result becomes true.
            return Convert.ToBoolean(NativeMethods.AddConnectionPoints(((DiagramViewWrapper)((Domain)_app).GetDiagramView(_config)).WrappedDrawView, 1));
        }

        [return: MarshalAs(UnmanagedType.Bool)]
        public virtual unsafe bool AddMultiplePoints(int NumberPointsToAdd)
        {
            return Convert.ToBoolean(NativeMethods.AddConnectionPoints(((DiagramViewWrapper)((Domain)_app).GetDiagramView(_config)).WrappedDrawView, NumberPointsToAdd));
        }

        public virtual unsafe void RemoveAllPoints()
        {
            CDrawView* pDrawView = ((DiagramViewWrapper)((Domain)_app).GetDiagramView(_config)).WrappedDrawView;

            // The start port number is written to the draw view before the native removal runs, so
            // the view holds this link's start port when points are removed.
            pDrawView->startPortNumber = _startPoint.PortNumber;

            NativeMethods.RemoveAllConnectionPoints(pDrawView);
        }

        public virtual unsafe void RemoveSelectedPoint()
        {
            NativeMethods.RemoveSelectedConnectionPoint(((DiagramViewWrapper)((Domain)_app).GetDiagramView(_config)).WrappedDrawView);
        }

        #endregion

        #region Properties

        public virtual bool ConnectionPointSelected
        {
            [return: MarshalAs(UnmanagedType.Bool)]
            get
            {
                return _isConnectionPointSelected;
            }
            [param: MarshalAs(UnmanagedType.Bool)]
            set
            {
                _isConnectionPointSelected = value;
            }
        }

        public virtual bool Visible
        {
            [return: MarshalAs(UnmanagedType.Bool)]
            get
            {
                return _visible;
            }
            [param: MarshalAs(UnmanagedType.Bool)]
            set
            {
                _visible = value;
            }
        }

        /// <summary>
        /// Gets the Line Orientation
        /// </summary>
        public virtual LineOrientation Orientation
        {
            get
            {
                return _orientation;
            }
        }

        /// <summary>
        /// Gets the Start Port.
        /// </summary>
        public virtual IPort StartPoint
        {
            get
            {
                return _startPoint;
            }
        }

        /// <summary>
        /// Gets the End port.
        /// </summary>
        public virtual IPort EndPoint
        {
            get
            {
                return _endPoint;
            }
        }

        /// <summary>
        ///  Gets the points.
        /// </summary>
        public virtual ConnectionPointsList Points
        {
            get
            {
                return _points;
            }
        }

        public virtual int SelectedLineSegment
        {
            get
            {
                return _selectedLineSegment;
            }
        }
        #endregion

        #region Private Methods

        private unsafe void Initialize()
        {
            _nativeConfig = unchecked((ConfigurationTypeLegacy)_config);
            _visible = false;
            BlockInput input = null;

            // Picks the end that is an input: the start port itself when it is an input, or the
            // end port when the link starts at an output. For any other start type, input stays
            // null, so the link stays invisible and Orientation keeps its default value. Both
            // casts expect a BlockInput and throw InvalidCastException for any other
            // implementation.
            if (_startPoint.IOPoint.Type == Basler.BESTCOMSPro.Utilities.PortType.Input)
            {
                input = (BlockInput)_startPoint.IOPoint;
            }
            else if (_startPoint.IOPoint.Type == Basler.BESTCOMSPro.Utilities.PortType.Output)
            {
                input = (BlockInput)_endPoint.IOPoint;
            }

            if (input != null)
            {
                _visible = Convert.ToBoolean(NativeMethods.IsInputLinkVisible(input.WrappedInput, _nativeConfig));
                // Horizontal is checked first, so a line flagged both horizontal and vertical is
                // reported as Horizontal. A line with neither flag is reported as Diagonal.
                if (input.WrappedInput->horizontalLine != 0)
                {
                    _orientation = LineOrientation.Horizontal;
                }
                else if (input.WrappedInput->verticalLine != 0)
                {
                    _orientation = LineOrientation.Vertical;
                }
                else
                {
                    _orientation = LineOrientation.Diagonal;
                }
            }
        }

        #endregion

        #region IDisposable Members

        protected virtual void Dispose([MarshalAs(UnmanagedType.Bool)]bool disposing)
        {
            if (disposing)
            {
                Cleanup();
            }
            else
            {
                Cleanup();
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
