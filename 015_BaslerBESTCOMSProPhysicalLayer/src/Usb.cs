/*
 * Finds USB devices through UsbIO and records them in a static dictionary keyed by symbolic name
 * that lasts across scans. Each scan first marks every known entry invalid, so only devices seen
 * in the latest scan are valid. Connect looks a name up in that dictionary, so GetAllDevices must
 * run before it. Connect then builds a UsbIO client under a lock and routes its events to the
 * logger, and Read and Write pass straight through to that client.
 */
using System;
using System.Collections.Generic;
using Basler.TracerX;

namespace Basler.BESTCOMSPro.PhysicalLayer
{
    public class Usb
    {
        private static readonly Logger log = Logger.GetLogger("Basler.BESTCOMSPro.PhysicalLayer.Usb");

        /// <summary>
        /// Guards creating, replacing and checking _client. Read and Write do not take this lock.
        /// </summary>
        private readonly object _connObjLock = new object();
        private IConnection _client;
        /// <summary>
        /// Converted to milliseconds only when a client is created, so a later change does not
        /// reach an open connection.
        /// </summary>
        public TimeSpan Timeout = new TimeSpan(0, 0, 5);
        /// <summary>
        /// Shared by all instances. Entries are never removed, only marked invalid by ResetDevices.
        /// </summary>
        private static readonly Dictionary<String, UsbDeviceIdentifier> _usbDevices = new Dictionary<String, UsbDeviceIdentifier>();

        public void Initialize()
        {
        }

        /// <summary>
        /// This Discover searches for avaible usb-ports. All ports are listed. It doesn't make difference whether the
        /// port is plugged or not.
        /// </summary>
        /// <returns>Array of Symbolic-Names</returns>
        public static UsbDeviceIdentifier[] GetAllDevices()
        {
            using (log.VerboseCall())
            {
                UsbDeviceIdentifier[] devArray;
                try
                {
                    ResetDevices();
                    // The client at index 0 is used only to get the device count from Discover and
                    // is closed right after.
                    UsbIO mIOFunc = new UsbIO(0);
                    int devices = mIOFunc.Discover();
                    mIOFunc.Close();
                    for (int index = 0; index < devices; index++)
                    {
                        // Each index is opened on its own. A failure is logged and the loop moves
                        // on to the next index.
                        try
                        {
                            UsbIO dev = new UsbIO(index);

                            dev.ClientError += RaiseErrorMessage;
                            dev.ClientMessage += RaiseGeneralMessage;
                            String guid = dev.GetSymbolicName();
                            // This result is only written to the log. It does not affect the
                            // entry.
                            Boolean configured = dev.CheckIsConfigured();

                            dev.Close();
                            dev.ClientError -= RaiseErrorMessage;
                            dev.ClientMessage -= RaiseGeneralMessage;

                            UsbDeviceIdentifier link;

                            // A name known from an earlier scan gets its current index and is
                            // marked valid again. A new name gets a fresh entry, and the entry is
                            // stored back under its key.
                            if (_usbDevices.TryGetValue(guid, out link))
                            {
                                link.Index = index;
                                link.conn = USB_CONNECTIONS.USBIO;
                                link.Valid = true;
                                _usbDevices[guid] = link;
                            }
                            else
                            {
                                link = new UsbDeviceIdentifier();
                                link.Index = index;
                                link.DEVICE_GUID = guid;
                                link.conn = USB_CONNECTIONS.USBIO;
                                link.Valid = true;
                                _usbDevices.Add(link.DEVICE_GUID, link);
                            }

                            log.DebugFormat("Found USB device at index {0}, path {1}, Configured {2}", index, guid, configured);
                        }
                        catch (Exception e)
                        {
                            log.Error(e);
                        }
                    }
                }
                catch (Exception err)
                {
                    // Failures outside the per-device loop, such as from Discover, are logged only
                    // at verbose level. The array is still built from whatever entries exist.
                    log.Verbose(err);
                }
                // The result includes stale entries: if one scan finds A and B and the next finds
                // only B, two entries come back, with A having Valid false and Index -1.
                devArray = new UsbDeviceIdentifier[_usbDevices.Count];
                _usbDevices.Values.CopyTo(devArray, 0);
                if (devArray.Length == 0)
                    log.Debug("NO USB devices found");
                return devArray;
            }
        }

        public static void ResetDevices()
        {
            // Values are copied out first, because assigning into the dictionary while enumerating
            // its Values would invalidate the enumerator.
            UsbDeviceIdentifier[] devArray = new UsbDeviceIdentifier[_usbDevices.Count];
            _usbDevices.Values.CopyTo(devArray, 0);
            foreach (UsbDeviceIdentifier item in devArray)
            {
                UsbDeviceIdentifier link;
                if (_usbDevices.TryGetValue(item.DEVICE_GUID, out link))
                {
                    link.Valid = false;
                    link.Index = -1;
                    _usbDevices[link.DEVICE_GUID] = link;
                }
            }
        }

        /// <summary>
        /// Gets a value indicating connected.
        /// </summary>
        /// <returns>Returns true if connected otherwise false.</returns>
        public Boolean IsConnected
        {
            get
            {
                lock (_connObjLock)
                {
                    if (_client == null)
                        return false;
                    return _client.Connected;
                }
            }
        }

        public Boolean Connect(String Guid)
        {
            using (log.VerboseCall("Connect"))
            {
                log.VerboseFormat("Guid: {0}", Guid);
                // A name that is unknown, or that the last scan did not find, gives false without
                // throwing.
                if (!_usbDevices.ContainsKey(Guid) || !_usbDevices[Guid].Valid)
                {
                    log.Warn("Device Guid not found.");
                    return false;
                }

                // GetAllDevices only ever records USBIO, so this branch is reached only by entries
                // set elsewhere.
                if (_usbDevices[Guid].conn == USB_CONNECTIONS.LIBUSB)
                {
                    throw new NotImplementedException("LibUsb is not supported.");
                }
                else
                {
                    ConnectUsbIO(_usbDevices[Guid].Index);
                }
                // Reports the live client state, so a connect attempt that did not succeed shows
                // up here as false.
                return IsConnected;
            }
        }

        /// <summary>
        /// Connects the USB device at the specified index.
        /// </summary>
        private void ConnectUsbIO(int UsbDeviceIndex)
        {
            // IsConnected and Disconnect take the same lock again on this thread, which works
            // because C# locks are reentrant.
            lock (_connObjLock)
            {
                // Any previous client is closed and unhooked before being replaced, so its events
                // stop reaching the log.
                if (IsConnected)
                    Disconnect();
                log.Info(String.Format("Usb Client Connect: {0}", UsbDeviceIndex));
                _client = new UsbIO(UsbDeviceIndex);
                _client.Timeout = (int)Timeout.TotalMilliseconds;
                // Handlers are attached before Connect, so messages raised while connecting are
                // logged.
                AddClientHandlers();
                ((UsbIO)_client).Connect();
            }
        }

        /// <summary>
        /// Releases the USB port.
        /// </summary>
        public void Disconnect()
        {
            using (log.VerboseCall())
            {
                lock (_connObjLock)
                {
                    if (_client != null)
                    {
                        // Close runs before the handlers are removed, so messages raised during
                        // Close are still logged.
                        _client.Close();
                        RemoveClientHandlers();
                        _client = null;
                    }
                    log.Debug("Disconnect");
                }
            }
        }

        /// <summary>
        /// Low level read function; reads the packet from port.
        /// </summary>
        public int Read(ref byte[] buffer, int offset, int size)
        {
            // Returns the client's result, or -1 when no client exists.
            if (_client != null)
            {
                return _client.Read(buffer, offset, size);
            }
            return -1;
        }

        /// <summary>
        /// Low level write function; writes the packet to sync port.
        /// </summary>
        public int Write(ref byte[] buffer, int offset, int size)
        {
            // Turns the client's boolean into 0 for success and -1 for either no client or a
            // failed write.
            int iresult = -1;
            if (_client != null)
            {
                if (_client.Write(buffer, offset, size))
                    iresult = 0;
            }
            return iresult;
        }

        /// <summary>
        /// Adds the client handlers.
        /// </summary>
        private void AddClientHandlers()
        {
            _client.ClientError += RaiseErrorMessage;
            _client.ClientMessage += RaiseGeneralMessage;
        }

        /// <summary>
        /// Removes the client handlers.
        /// </summary>
        private void RemoveClientHandlers()
        {
            _client.ClientError -= RaiseErrorMessage;
            _client.ClientMessage -= RaiseGeneralMessage;
        }

        /// <summary>
        /// Called to Propogate Usbing Error Messages.
        /// </summary>
        private static void RaiseErrorMessage(string message)
        {
            // Kept static so discovery in the static GetAllDevices can attach and detach the same
            // handlers as connected instances.
            log.Error(message);
        }

        /// <summary>
        /// Called to Propogate Usbing General Messages.
        /// </summary>
        private static void RaiseGeneralMessage(string message)
        {
            log.Info(message);
        }
    }
}
