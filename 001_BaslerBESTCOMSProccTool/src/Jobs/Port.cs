/*
 * Identifies one port of a logic block by its block number, port number and port type, and can
 * look up that port's RAM address and value size through the domain it was built with. Equality
 * uses only those three values, which lets AddressEntry.AddPort skip a port it already holds
 * through List.Contains. GetAddress looks up the block and port again on each call and keeps the
 * byte count it finds. The reference counter is a plain integer that callers raise and lower, and
 * nothing here acts on its value.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.TracerX;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    internal sealed class Port
        : IDisposable
    {
        /// <summary>
        /// Only ports built with a domain can look up an address, and the byte count stays at four
        /// until GetAddress finds the real one.
        /// </summary>
        internal Port(int blockNumber, int portNumber, PortType portType, IDomain domain)
        {
            _blockNumber = blockNumber;
            _portNumber = portNumber;
            _portType = portType;
            _domain = domain;
            _byteCount = 4;         // default
            _referenceCounter = 0;
        }

        /// <summary>
        /// Without a domain, GetAddress always returns 0xFFFFFFFF and ByteCount stays at four.
        /// AddressEntry.AddPort builds its ports this way.
        /// </summary>
        internal Port(int blockNumber, int portNumber, PortType portType)
        {
            _blockNumber = blockNumber;
            _portNumber = portNumber;
            _portType = portType;
            _domain = null;
            _byteCount = 4;         // default
            _referenceCounter = 0;
        }

        /// <summary>
        /// Releases the reference to the domain.
        /// </summary>
        void DisposeNative()
        {
            _domain = null;
        }

        void ClearNative()
        {
            _domain = null;
        }

        /// <summary>
        /// get the ram address for this port.
        /// </summary>
        /// <returns></returns>
        internal uint GetAddress()
        {
            // use the domain to get the actual address.
            uint address = 0xFFFFFFFF;
            // Reads the field once so that the null check and the lookups below use the same
            // reference.
            IDomain domain = _domain;
            if (domain != null)
            {
                IBlock block = ((Domain)domain).BlockList.GetBlock(_blockNumber);
                if (block != null)
                {
                    IBlockIO port = block.GetPort(_portNumber, _portType);
                    if (port != null)
                    {
                        address = ((BlockIO)port).RamValueAddress;
                        // ByteCount reflects only the most recent successful lookup, and a failed
                        // lookup leaves the earlier value in place.
                        _byteCount = port.RamValue.ByteCount;

                        // An input assigned to a constant holds a four-byte value
                        switch (_portType)
                        {
                            case PortType.Input:
                            case PortType.SiteInputPort:
                                if (port.get_Assignment(ConfigType.Online).Type == AssignmentType.Constant)
                                    _byteCount = 4;
                                break;
                        }
                    }
                }
            }

            // 0xFFFFFFFF means that no domain, block or port was found.
            return address;
        }

        internal Int32 ByteCount
        {
            get { return _byteCount; }
        }
      
        public int BlockNumber
        {
            get { return _blockNumber; }
        }

        public int PortNumber
        {
            get { return _portNumber; }
        }

        public PortType PortType
        {
            get { return _portType; }
        }

        public void IncrementReferenceCounter()
        {
            // Neither counter method checks bounds or takes a lock, so the count can go negative.
            _referenceCounter++;
        }

        public void DecrementReferenceCounter()
        {
            _referenceCounter--;
        }

        public int ReferenceCount
        {
            get { return _referenceCounter; }
        }

        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        public override sealed bool Equals(Object obj)
        {
            if (obj == null)
                return false;

            if (!(this.GetType().Equals(obj.GetType())))
                return false;

            bool isEqual = false;
            // A port with block 3, port 5 and type Input equals any other Port with the same three
            // values, whatever their domains or reference counts.
            if ( ((Port)obj)._blockNumber == this._blockNumber && 
                 ((Port)obj)._portNumber == this._portNumber &&
                 ((Port)obj)._portType == this._portType)
            {
                isEqual = true;
            }

            return isEqual;
        }

        public override sealed int GetHashCode()
        {
            // Port type is not part of the hash, and swapped values collide: block 3 with port 5
            // and block 5 with port 3 both give 3 ^ 5 = 6. Equals still tells them apart.
            return (this._portNumber ^ this._blockNumber);
        }

        public override sealed string ToString()
        {
            return string.Format("BlockNumber({0}), PortNumber({1}), PortType({2}), ReferenceCount({3})", 
                                    _blockNumber, _portNumber, _portType, _referenceCounter);
        }

        #region private variables
        private int _blockNumber;
        private int _portNumber;
        private PortType _portType;
        private IDomain _domain;
        private int _byteCount;           //ram values lengths
        private int _referenceCounter;

        private static Logger log = Logger.GetLogger("ccTool.Jobs.Port");

        /// <summary>
        /// Called when the object is being disposed of or garbage collected.
        /// </summary>
        /// <param name="disposing">True to release just mgd code.  False to release mgd and native code.</param>
        [HandleProcessCorruptedStateExceptions]
        protected void Dispose([MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]bool disposing)
        {
            if (disposing)
            {
                // Both branches only drop the domain reference, so the block, port and type stay
                // readable.
                DisposeNative();
            }
            else
            {
                ClearNative();
            }
        }
        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
