/*
 * Records one port of a block. It keeps references to the block and its IO point and copies the
 * block name, number, version, port number and port type when constructed. The copied values stay
 * readable after Dispose, while Block and IOPoint then return null.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows;

using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Summary description for Port
    /// </summary>
    public class Port : IPort, IDisposable
    {
        #region Private Data

        private IBlock _block;
        private IBlockIO _point;
        private string _blockName;
        private int _blockNumber;
        private int _blockVersion;
        private int _portNumber;
        private PortType _portType;

        #endregion

        #region Constructor / Destructor

        /// <summary>
        /// Both arguments are dereferenced immediately, so a null block or ioPoint throws
        /// NullReferenceException. Later changes to the block's name, number or version are not
        /// reflected in the stored copies.
        /// </summary>
        public Port(IBlock block, IBlockIO ioPoint)
        {
            _block = block;
            _point = ioPoint;
            _blockName = _block.BlockName;
            _blockNumber = _block.BlockNumber;
            _blockVersion = _block.Version;
            _portNumber = _point.IONumber;
            _portType = _point.Type;
        }

        private void Cleanup()
        {
            _block = null;
            _point = null;
            string.IsNullOrEmpty(_blockName);
        }

        #endregion

        #region Properties

        public virtual IBlock Block
        {
            get
            {
                return _block;
            }
        }

        public virtual IBlockIO IOPoint
        {
            get
            {
                return _point;
            }
        }

        public virtual string BlockName
        {
            get
            {
                return _blockName;
            }
        }

        public virtual int BlockNumber
        {
            get
            {
                return _blockNumber;
            }
        }

        public virtual int BlockVersion
        {
            get
            {
                return _blockVersion;
            }
        }

        public virtual int PortNumber
        {
            get
            {
                return _portNumber;
            }
        }

        public virtual PortType PortType
        {
            get
            {
                return _portType;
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
                // Same steps as Cleanup, written inline. Both Dispose paths leave the copied name,
                // numbers and type intact.
                _block = null;
                _point = null;
                string.IsNullOrEmpty(_blockName);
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
