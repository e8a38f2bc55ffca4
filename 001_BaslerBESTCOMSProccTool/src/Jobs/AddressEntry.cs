using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Text;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities;


namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    internal sealed class AddressEntry
        : IDisposable
    {
        internal AddressEntry(int ramAddress)
        {
            _address = ramAddress;
            _numberBytesRequired = -1;
            _ports = null;
        }
    
        /// <summary>
        /// Releases the ports held by this entry.
        /// </summary>
        void DisposeNative()
        {
            Cleanup();
        }

        void ClearNative()
        {
            Cleanup();
        }

        #region public methods

        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        internal bool AddPort(int blockNumber, int portNumber, PortType portType, int numberBytes)
        {
            // We only allow one PortType (Input, Output, Site In and Site Out) for
            // any port; defined by its type, block number, and port number. So while
            // the same ram address may be used by a different port with a different PortType,
            // we still add it as an "entry" for reading/writing to the ram

            int numBytesCopy = _numberBytesRequired;
            // The first port added fixes the byte count for the address, and later ports cannot
            // change it. For example, adding a two-byte port and then a four-byte port keeps 2 and
            // only logs the mismatch.
            if (numBytesCopy < 0)
            {
                // we don't know anything about this address yet, so we
                // only really need to know the first time someone adds a port to
                // this address.
                _numberBytesRequired = numberBytes;
            }
            else if (numBytesCopy != numberBytes)
            {
                // this is for testing purposes
                Utils.AddEventToEventsLog("This port has different data type than it's connected port.");
            }

            Port newPort = new Port(blockNumber, portNumber, portType);
            if (_ports == null)
                _ports = new List<Port>();

            // Contains uses Port.Equals, so adding the same block, port and type twice keeps a
            // single entry and AddPort still returns true.
            if (!(_ports.Contains(newPort)))
            {
                if (_ports == null)
                    _ports = new List<Port>();

                _ports.Add(newPort);
            }

            return true;
        }

        /// <summary>
        /// Remove a port from this list.
        /// </summary>
        /// <param name="blockNumber"></param>
        /// <param name="portNumber"></param>
        /// <param name="portType"></param>
        internal void RemovePort(int blockNumber, int portNumber, PortType portType)
        {
            if (_ports == null)
                _ports = new List<Port>();

            foreach (Port p in _ports)
            {
                if (p.BlockNumber == blockNumber && p.PortNumber == portNumber && p.PortType == portType)
                {
                    if (_ports == null)
                        _ports = new List<Port>();

                    // The loop breaks right after Remove because changing a list during foreach
                    // would throw on the next step.
                    _ports.Remove(p);
                    break;
                }
            }
        }

        /// <summary>
        /// Update the value of our ports to the one(s) that have been read from ram.
        /// </summary>
        /// <param name="value"></param>
        /// <param name="app"></param>
        internal unsafe void UpdateValue(int value, IDomain app)
        {
            // This throws if no port was ever added, because _ports is still null.
            foreach (Port p in _ports)
            {
                IBlock block = ((Domain)app).BlockList.FindBlock(p.BlockNumber);
                if (block != null)
                {
                    switch (p.PortType)
                    {
                        case PortType.Input:
                        case PortType.SiteInputPort:
                            BlockInput input = (BlockInput)block.FindInput(p.PortNumber);
                            if (input != null)
                            {
                                // The value is written straight into the native port object at
                                // fixed byte offsets 76 and 80, so those offsets must match that
                                // object's native layout.
                                CProgramBlockIO* port = (CProgramBlockIO*)input.WrappedInput;
                                // this function can apparently convert both float and int, so I'm choosing to convert the current int
                                // value to float
                                float data = Module1.WordBitsAsFloat((uint)value);
                                // integer and float fields of the native port's ram value
                                *(int*)((byte*)port + 76) = value;
                                *(float*)((byte*)port + 80) = data;
                            }
                            break;
                        case PortType.Output:
                            BlockOutput output = (BlockOutput)block.FindOutput(p.PortNumber);
                            if (output != null)
                            {
                                CProgramBlockIO* port = (CProgramBlockIO*)output.WrappedOutput;
                                // this function can apparently convert both float and int, so I'm choosing to convert the current int
                                // value to float
                                float data = Module1.WordBitsAsFloat((uint)value);
                                // integer and float fields of the native port's ram value
                                *(int*)((byte*)port + 76) = value;
                                *(float*)((byte*)port + 80) = data;
                            }
                            break;
                    }
                }
            }
        }


        /// <summary>
        /// Returns -1 until the first port is added.
        /// </summary>
        internal Int32 ByteCount
        {
            get { return _numberBytesRequired; }
        }

        internal string GetDescription(IDomain app)
        {
            StringBuilder sb = new StringBuilder();
            sb.Append(string.Format("Address {0}", _address.ToString("X")));
            sb.Append(System.Environment.NewLine);

            // Like UpdateValue, this needs at least one port to have been added. Site port types
            // print only the block name.
            foreach (Port port in _ports)
            {
                IBlock block = ((Domain)app).BlockList.FindBlock(port.BlockNumber);
                if (block != null)
                {
                    sb.Append(string.Format("   Block {0}", block.BlockName));

                    switch (port.PortType)
                    {
                        case PortType.Input:
                            BlockInput input = (BlockInput)block.FindInput(port.PortNumber);
                            if (input != null)
                            {
                                byte ioNumber = input.IONumber;
                                sb.Append(string.Format(",  Input {0} - {1}", ioNumber.ToString(), input.Name));
                            }
                            break;
                        case PortType.Output:
                            BlockOutput output = (BlockOutput)block.FindOutput(port.PortNumber);
                            if (output != null)
                            {
                                byte ioNumber = output.IONumber;
                                sb.Append(string.Format(",  Output {0} - {1}", ioNumber.ToString(), output.Name));
                            }
                            break;
                    }
                    sb.Append(System.Environment.NewLine);
                }
            }
            return sb.ToString();
        }
        #endregion

        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
        public override sealed bool Equals(Object obj)
        {
            if (obj == null)
                return false;

            if (!(this.GetType().Equals(obj.GetType())))
                return false;

            // Entries are equal when they share an address, and Address is also the hash, so
            // changing Address while the entry is in a hashed collection loses it.
            return (((AddressEntry)obj)._address == this._address);
        }

        public int Address
        {
            get { return _address; }
            set { _address = value; }
        }

        public List<Port> Ports
        {
            get
            {
                if (_ports == null)
                    _ports = new List<Port>();

                return _ports;
            }
        }

        public override sealed int GetHashCode()
        {
            return _address;
        }

        private void Cleanup()
        {
            if (_ports != null)
            {
                foreach (IDisposable port in _ports)
                {
                    if (port != null)
                        port.Dispose();
                }
                _ports.Clear();

                IDisposable disposableObject = _ports as IDisposable;
                if (disposableObject != null)
                {
                    disposableObject.Dispose();
                }

                _ports = null;
            }
        }
        #region private variables
        private int _address;
        private int _numberBytesRequired;
        // All of the ports assigned to this ram address.
        private List<Port> _ports;
        #endregion

        /// <summary>
        /// Called when the object is being disposed of or garbage collected.
        /// </summary>
        /// <param name="disposing">True to release just mgd code.  False to release mgd and native code.</param>
        [HandleProcessCorruptedStateExceptions]
        protected void Dispose([MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]bool disposing)
        {
            if (disposing)
            {
                DisposeNative();
            }
            else
            {
                ClearNative();
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
