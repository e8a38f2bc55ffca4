/*
 * Implements an IConnection over one USB device reached through UsbDeviceController, chosen by its
 * position in the device enumeration. Connect initializes the controller, enumerates devices and
 * opens the indexed one, with one delayed retry. It then flags extra empty packets for two product
 * IDs and, for the CP2102 bridge, runs a serial setup exchange. Read and Write then move bytes
 * through the controller; Read polls until the requested count arrives or Timeout elapses.
 * CommandLock serializes most controller access. Close drops the controller, so a later Connect
 * builds a new one and reattaches its message and error handlers.
 */
using System;
using System.IO.Ports;
using System.Threading;
using System.Diagnostics;

namespace Basler.BESTCOMSPro.PhysicalLayer
{
    /// <summary>
    /// Sets up a connection via the USBIO interface
    /// </summary>
    internal partial class UsbIO : IConnection
    {
        #region Private Fields
        /// <summary>
        /// Set to null by Close and rebuilt by Connect, so members that reach it without a null
        /// check rely on Connect having run since the last Close.
        /// </summary>
        private UsbDeviceController _usbController;
        /// <summary>
        /// Zero-based position in the enumeration; Connect opens the device only when the
        /// discovered count is greater than this value.
        /// </summary>
        private int _deviceIndex;

        /// <summary>
        /// Compared as a string with the controller's IdVendor, so the text must match exactly,
        /// including the prefix and letter case.
        /// </summary>
        private const string BASLER_VENDOR_ID = "0x17CD";
        private const string BE1_11_PRODUCT_ID = "0x0001";
        /// <summary>
        /// The only product ID for which SetupSerialConnection does any work.
        /// </summary>
        private const string SERIAL_CP2102_PRODUCT_ID = "0x0002";
        private const string KINETIS_MQX_PRODUCT_ID = "0x0003";
        /// <summary>
        /// Polling in SetupSerialConnection stops once a single ReadBytes call returns at least
        /// this many bytes.
        /// </summary>
        private const int SERIAL_MODEL_REPLY = 14;
        /// <summary>
        /// Used twice: as the pause before the reconnect retry in Connect, and as the limit on each
        /// polling attempt in SetupSerialConnection.
        /// </summary>
        private const int SERIAL_SETUP_TIMEOUT = 1000; //milliseconds
        /// <summary>
        /// Baud rate used by the parameterless Connect, which also turns handshaking on.
        /// </summary>
        private const int DEFAULT_BAUD = 300;

        #endregion

        public int DeviceIndex { get { return _deviceIndex; } }
        public override bool Connected
        {
            get
            {
                // Every access to the controller is serialized through CommandLock; Close sets the
                // controller to null while holding it.
                lock (CommandLock)
                {
                    if (this._usbController != null) return this._usbController.IsOpen;
                    else return false;
                }
            }
        }

        public override bool DataAvailable
        {
            get
            {
                lock (CommandLock)
                {
                    return this._usbController.DataAvailable();
                }
            }
        }

        public override int AvailableDataAmount
        {
            get
            {
                lock (CommandLock)
                {
                    return this._usbController.Available;
                }
            }
        }

        /// <summary>
        /// Milliseconds allowed for a whole Read call, measured from before the lock is taken.
        /// </summary>
        public override int Timeout
        {
            get
            {
                return timeout;
            }
            set
            {
                timeout = value;
            }
        }


        #region Private Readonly Fields
        /// <summary>
        /// Only Read writes to this logger in the code shown, when a timeout is reached.
        /// </summary>
        private readonly Basler.TracerX.Logger log = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.PhysicalLayer.UsbIO");
        #endregion

        #region Private fields
        //used to throttle access to the USB device
        private object CommandLock = new object();
        /// <summary>
        /// Default read timeout of 5000 ms until Timeout is set.
        /// </summary>
        private int timeout = 5000;
        #endregion

        /// <summary>
        /// creator of a USBIO connection;
        /// 
        /// creates the usbio device controller and hooks up its message and error handlers
        /// </summary>
        /// <param name="deviceIndex"></param>
        public UsbIO(int deviceIndex)
        {
            // The constructor creates the controller and attaches handlers, but it opens nothing;
            // Connect must run before Read or Write.
            this._usbController = new UsbDeviceController();

            this.AddHandlers();// Event handlers for messages and errors

            // initialize
            this._deviceIndex = deviceIndex;
        }

        /// <summary>
        /// Prepares the controller for discovery before asking about the device at _deviceIndex;
        /// unlike Discover, this does not take CommandLock.
        /// </summary>
        public bool CheckIsConfigured()
        {
            _usbController.InitializeForDiscovery();
            return _usbController.CheckIsConfigured(_deviceIndex);
        }

        /// <summary>
        /// Enumerates the attached USB devices
        /// </summary>
        /// <returns>the number of devices found</returns>
        public int Discover()
        {
            // Returns 0 when discovery fails, so a failed scan cannot be told apart from one that
            // found no devices.
            lock (CommandLock)
            {
                this._usbController.InitializeForDiscovery();
                int devCount = 0;
                if (this._usbController.Discover(ref devCount))
                {
                    return devCount;
                }
                else return 0;
            }
        }

        /// <summary>
        /// Like CheckIsConfigured, this prepares discovery first, then queries by _deviceIndex
        /// without taking CommandLock.
        /// </summary>
        public string GetSymbolicName()
        {
            this._usbController.InitializeForDiscovery();
            return this._usbController.GetSymbolicName(this._deviceIndex);
        }

        /// <summary>
        /// Connect to the USB device secified at a default baud and control param
        /// </summary>
        public void Connect()
        {
            Connect(DEFAULT_BAUD, true);
        }

        /// <summary>
        /// Connect to the USB device secified at a custom baud and control param
        /// </summary>
        /// <param name="baudrate"></param>
        /// <param name="handshaking"></param>
        public void Connect(int baudrate, bool handshaking)
        {
            // Connect reports no failure itself; callers learn the outcome from Connected after it
            // returns.
            lock(CommandLock)
            {
                // After Close the controller is null, so a fresh controller is built here and its
                // handlers are reattached before use.
                if (this._usbController == null)
                {
                    this._usbController = new UsbDeviceController();
                    this.AddHandlers();// Event handlers for messages and errors
                }

                // Initialize USB IO
                this._usbController.Initialize(true);

                //  Enumerate devices
                int devCount = 0;
                if (this._usbController.Discover(ref devCount))
                {
                    // Example: with _deviceIndex 2, at least three devices must be found; with
                    // only two, nothing is opened.
                    if (devCount > this._deviceIndex)
                    {
                        // Try connecting a device
                        this._usbController.Connect(_deviceIndex);

                        // A device that does not respond gets its port cycled before the
                        // configuration check below.
                        if (this._usbController.DeviceNotResponding)
                        {
                            //Cycling
                            this._usbController.CyclePort(_deviceIndex);
                        }

                        // On a configuration error, or if the device still does not respond, waits
                        // one second, then reinitializes, rediscovers and connects once more;
                        // there is no further retry.
                        if (this._usbController.SetConfigError ||
                            this._usbController.DeviceNotResponding)
                        {
                            Thread.Sleep(SERIAL_SETUP_TIMEOUT);

                            this._usbController.Initialize(true);
                            devCount = 0;
                            if (this._usbController.Discover(ref devCount))
                            {
                                if (devCount > this._deviceIndex)
                                {
                                    this._usbController.Connect(_deviceIndex);
                                }
                            }
                        }

                        // Descriptor details are read only after a successful open, because the
                        // vendor and product checks here and in SetupSerialConnection depend on
                        // them.
                        if (this._usbController.IsOpen)
                        {
                            this._usbController.GetDeviceDescriptorDetails();

                            if (this._usbController.IdVendor == BASLER_VENDOR_ID)
                            {
                                if (this._usbController.IdProduct == KINETIS_MQX_PRODUCT_ID ||
                                    this._usbController.IdProduct == BE1_11_PRODUCT_ID)
                                {
                                    // Set for the Kinetis and BE1-11 product IDs only; the CP2102
                                    // product does not get it.
                                    this._usbController.SendExtraEmptyPacket = true;
                                }
                            }

                            SetupSerialConnection(baudrate, handshaking);
                            
                        }
                    }
                }
            }
        }

        /// <summary>
        /// For the CP2102 product, sets the serial line to the given baud with 8 data bits, no
        /// parity and one stop bit, resets both pipes, and sends a fixed 8-byte command three
        /// times. Each time, it polls for a reply every 100 ms for up to one second. Once a read
        /// has returned 14 or more bytes, the later attempts still write but skip polling, because
        /// bufferSize keeps its value. A final read after 200 ms drains what remains, and the
        /// replies are not inspected.
        /// </summary>
        public void SetupSerialConnection(int baudrate, bool handshaking)
        {
            if (this._usbController.IdVendor == BASLER_VENDOR_ID)
            {
                switch (this._usbController.IdProduct)
                {
                    case (SERIAL_CP2102_PRODUCT_ID):

                        // Set Port Attributes
                        this._usbController.SetupSerialConnectionCP2102(baudrate, System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One, handshaking);

                        this._usbController.DeviceReader.ResetPipe();
                        this._usbController.DeviceWriter.ResetPipe();

                        Stopwatch stopWatch;

                        byte[] buffer = new byte[this._usbController.DeviceReader.MaxBulkReadSize - 1];

                        int bufferSize = 0;

                        for (int attempt = 0; attempt < 3; attempt++)
                        {
                            stopWatch = new Stopwatch();
                            stopWatch.Reset();
                            stopWatch.Start();

                            byte[] sendCode = new byte[8] { 0x00, 0x00, 0x00, 0x07, 0x00, 0x01, 0x00, 0x08 };

                            this._usbController.Write(ref sendCode, 0, sendCode.Length);

                            while (bufferSize < SERIAL_MODEL_REPLY && stopWatch.ElapsedMilliseconds < SERIAL_SETUP_TIMEOUT)
                            {
                                Thread.Sleep(100); //ms
                                bufferSize = this._usbController.ReadBytes(ref buffer, this._usbController.DeviceReader.MaxBulkReadSize);
                            }
                        }
                        Thread.Sleep(200); //millis
                        
                        bufferSize = this._usbController.ReadBytes(ref buffer, this._usbController.DeviceReader.MaxBulkReadSize);

                        break;
                    default:
                        break;
                }
            }
        }

        /// <summary>
        /// Close a UsbIO device connection. Calls the driver close function, and destroys buffers used for recieve and send
        /// </summary>
        public override void Close()
        {
            lock (CommandLock)
            {
                try
                {
                    if (this._usbController != null)
                    {
                        RemoveHandlers();
                        this._usbController.Disconnect();
                        this._usbController = null;
                    }
                }
                catch (Exception)
                {
                    if (this._usbController != null)
                    {
                        this._usbController = null;
                    }
                }
            }
        }

        /// <summary>
        /// Fills buffer from offset until size bytes have arrived. Example: offset 4, size 10: a
        /// first read of 6 bytes lands at index 4, and the next read asks for the remaining 4 bytes
        /// at index 10. Returns -1 if the connection is closed or the controller reports a negative
        /// count. Throws TimeoutException when fewer than size bytes arrive within Timeout.
        /// </summary>
        public override int Read(byte[] buffer, int offset, int size)
        {
            int totalBytesRead = 0;

            Stopwatch stopwatch = Stopwatch.StartNew();
           
            lock (this.CommandLock)
            {
                if (this._usbController == null || !this._usbController.IsOpen)
                {
                    return -1;
                }

                //read as much data as we can up to payload size
                while (totalBytesRead < size && stopwatch.ElapsedMilliseconds < this.Timeout)
                {
                    if (this._usbController.DataAvailable())
                    {
                        // read until get expected amount or until timeout
                        int bytesRead = this._usbController.ReadUntilSize(ref buffer, (totalBytesRead + offset), (size - totalBytesRead));
                        if (bytesRead < 0)
                        {
                            return -1;
                        }

                        totalBytesRead += bytesRead;
                    }
                    else
                    {
                        // A 1 ms sleep while no data is available keeps the loop from spinning
                        // while it still holds CommandLock.
                        Thread.Sleep(1);
                    }
                }
            }

            // The timeout check runs after the lock is released, so the warning and the exception
            // do not block other callers.
            if (totalBytesRead < size)
            {
                log.WarnFormat("Timeout In UsbIO Read; {0}", this.Timeout);
                throw new TimeoutException("Timeout In UsbIO Read");
            }

            stopwatch.Stop();
            stopwatch = null;
            return totalBytesRead;
        }

        /// <summary>
        /// Returns true only when WriteUntilSize reports more than zero bytes written.
        /// </summary>
        public override bool Write(byte[] buffer, int offset, int size)
        {
             lock(CommandLock)
             {
                return _usbController.WriteUntilSize(ref buffer, offset, size) > 0;
            }
        }

        /// <summary>
        /// low level write; same as Write for this connection
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="offset"></param>
        /// <param name="size"></param>
        /// <returns></returns>
        public override bool LowLevelWrite(byte[] buffer, int offset, int size)
        {
            // Delegating means this also takes CommandLock.
            return Write(buffer, offset, size);
        }

        /// <summary>
        /// low level read; same as Read for this connection
        /// </summary>
        /// <param name="buffer"></param>
        /// <param name="offset"></param>
        /// <param name="size"></param>
        /// <returns></returns>
        public override int LowLevelRead(byte[] buffer, int offset, int size)
        {
            // Delegating means this shares Read's -1 returns and TimeoutException.
            return Read(buffer, offset, size);
        }

        /// <summary>
        /// Called once for each controller instance, from the constructor or from Connect after a
        /// Close; calling it twice on one controller would attach each handler twice.
        /// </summary>
        private void AddHandlers()
        {
            this._usbController.Message += new UsbDeviceController.DelMessage(MessageHandler);
            this._usbController.Error += new UsbDeviceController.DelMessage(ErrorHandler);
        }

        /// <summary>
        /// A new delegate removes the earlier one, because C# delegates compare equal when their
        /// target and method are the same.
        /// </summary>
        private void RemoveHandlers()
        {
            this._usbController.Message -= new UsbDeviceController.DelMessage(MessageHandler);
            this._usbController.Error -= new UsbDeviceController.DelMessage(ErrorHandler);
        }

    }
}
