/*
 * Drives one USBIO device over USB and buffers what it receives. A single discovery instance
 * (_device) enumerates devices, opens and configures one, reads its descriptor, sends CP2102
 * vendor requests and carries plug-and-play events. Two more instances, created by Initialize, act
 * as the bulk IN pipe (DeviceReader) and the bulk OUT pipe (DeviceWriter), so Initialize has to
 * run before Connect. Received bytes go through Poll into a byte queue, and ReadUntilSize takes
 * them from the front. Every driver result passes through Succeeded, which raises Error on failure
 * and lets the caller stop at the first failing step.
 */
using System;
using System.Collections.Generic;
using System.IO.Ports;
using USBIOCOMInterOp;

namespace Basler.BESTCOMSPro.PhysicalLayer
{
    /// <summary>
    /// State of a physical link, as list controls keep it.
    /// </summary>
    public enum ConnectedState
    {
        Closed,
        Open
    }

    /// <summary>
    /// Drives one USBIO device: enumeration, opening and configuring it, one bulk IN pipe
    /// (DeviceReader) and one bulk OUT pipe (DeviceWriter), and plug/unplug notification.
    /// Received bytes are queued until ReadBytes or ReadUntilSize take them.
    /// </summary>
    internal class UsbDeviceController
    {
        public delegate void DelMessage(string message);
        public delegate void DelDeviceNotification();

        /// <summary>Device interface class the USBIO driver registers its devices under.</summary>
        private const string USBIO_GUID = "{325ddf96-938c-11d3-9e34-0080c82727f4}";
        /// <summary>
        /// Under the USB endpoint address rule, bit 7 set means IN, so 0x81 is IN endpoint 1 and
        /// 0x02 is OUT endpoint 2.
        /// </summary>
        private const byte READ_ENDPOINT = 0x81;
        private const byte WRITE_ENDPOINT = 0x02;
        // CP2102 vendor requests (interface enable, line control, modem handshaking, baud rate).
        private const int CP210X_IFC_ENABLE = 0x00;
        private const int CP210X_SET_LINE_CTL = 0x03;
        private const int CP210X_SET_MHS = 0x07;
        private const int CP210X_SET_BAUDRATE = 0x1E;

        /// <summary>
        /// Used for enumeration, open and configuration, descriptors, vendor requests and PnP, but
        /// never for data transfer.
        /// </summary>
        private UsbIoDeviceInstance _device;
        /// <summary>
        /// First-in first-out store of received bytes. Poll appends to it, ReadUntilSize removes
        /// from the front, and Disconnect empties it.
        /// </summary>
        private readonly List<byte> _received = new List<byte>();

        public event DelMessage Message;
        public event DelMessage Error;
        public event DelDeviceNotification DeviceAddRemoveNotification;

        public UsbIoDeviceInstance DeviceReader { get; private set; }
        public UsbIoDeviceInstance DeviceWriter { get; private set; }
        public bool IsOpen { get; private set; }
        public bool DeviceNotResponding { get; private set; }
        public bool SetConfigError { get; private set; }
        public string IdVendor { get; private set; }
        public string IdProduct { get; private set; }
        public bool SendExtraEmptyPacket { get; set; }

        /// <summary>
        /// Reading this property has a side effect: it polls the IN pipe once, so the count can
        /// grow between two reads.
        /// </summary>
        public int Available
        {
            get { Poll(); return _received.Count; }
        }

        public bool DataAvailable()
        {
            return Available > 0;
        }

        public void InitializeForDiscovery()
        {
            // The instance is created only once, so later calls keep the same instance and any PnP
            // handlers already attached to it.
            if (_device == null)
                _device = new UsbIoDeviceInstance();
        }

        public void Initialize(bool handleReadEvent)
        {
            InitializeForDiscovery();
            // Each call replaces both pipe instances, and only the reader receives
            // handleReadEvent.
            DeviceReader = new UsbIoDeviceInstance(handleReadEvent);
            DeviceWriter = new UsbIoDeviceInstance();
        }

        public bool Discover(ref int deviceCount)
        {
            // deviceCount is written even when it is zero, and the method then returns false.
            deviceCount = _device.EnumerateDevices(USBIO_GUID);
            return deviceCount > 0;
        }

        public bool CheckIsConfigured(int index)
        {
            bool configured = false;
            // The result is true only when the query succeeds and the configuration value is
            // nonzero; in USB, configuration 0 means unconfigured. The device is closed again
            // afterwards.
            if (Succeeded(_device.OpenDevice(index), "open"))
            {
                byte config;
                configured = _device.GetConfiguration(out config) == USBIOCOM_ERR_CODES.USBIO_ERR_SUCCESS && config != 0;
                _device.CloseDevice();
            }
            return configured;
        }

        public string GetSymbolicName(int index)
        {
            // The method returns the empty string when the device can't be opened.
            string name = string.Empty;
            if (Succeeded(_device.OpenDevice(index), "open"))
            {
                name = _device.DevicePathName;
                _device.CloseDevice();
            }
            return name;
        }

        public void Connect(int index)
        {
            // Both flags are cleared first so they describe only this attempt. A failed open sets
            // DeviceNotResponding, and a failed interface or configuration step sets
            // SetConfigError.
            DeviceNotResponding = false;
            SetConfigError = false;
            if (!Succeeded(_device.OpenDevice(index), "open"))
            {
                DeviceNotResponding = true;
                return;
            }
            if (!Succeeded(_device.AddInterfaces(1), "add interface") || !Succeeded(_device.SetConfiguration(), "set configuration"))
            {
                SetConfigError = true;
                return;
            }
            // The && chain stops at the first failure, so the writer is never opened if the reader
            // fails. IsOpen is true only when all four steps succeed.
            IsOpen = OpenPipe(DeviceReader, index, READ_ENDPOINT) && Succeeded(DeviceReader.StartReading(), "start reading")
                  && OpenPipe(DeviceWriter, index, WRITE_ENDPOINT) && Succeeded(DeviceWriter.StartWriting(), "start writing");
            DeviceNotResponding = !IsOpen;
            if (IsOpen && Message != null)
                Message(string.Format("USB device {0} open", index));
        }

        public void CyclePort(int index)
        {
            // The method resets the device and then tears down both pipes. A new Connect is needed
            // before any more I/O.
            _device.ResetDevice();
            Disconnect();
        }

        public void GetDeviceDescriptorDetails()
        {
            byte[] descriptor;
            int size = UsbIoDeviceInstance.DEVICE_DESC_SIZE;
            // size goes in as the buffer capacity and comes back as the actual length. The check
            // for at least 12 bytes guards the reads at offsets 8 to 11. For example, bytes 0x34
            // and 0x12 at offsets 8 and 9 give "0x1234".
            if (Succeeded(_device.GetDeviceDescriptor(out descriptor, ref size), "read device descriptor") && size >= 12)
            {
                // idVendor at offset 8 and idProduct at offset 10, little-endian.
                IdVendor = string.Format("0x{0:X4}", descriptor[8] | (descriptor[9] << 8));
                IdProduct = string.Format("0x{0:X4}", descriptor[10] | (descriptor[11] << 8));
            }
        }

        public void SetupSerialConnectionCP2102(int baudrate, Parity parity, int dataBits, StopBits stopBits, bool handshaking)
        {
            // Stop bits map to a code: One or None give 0, OnePointFive gives 1, and Two gives 2.
            int stop = stopBits == StopBits.OnePointFive ? 1 : stopBits == StopBits.Two ? 2 : 0;
            // The interface is enabled before the baud rate, line control and handshake requests
            // are sent.
            VendorRequest(CP210X_IFC_ENABLE, 1, null);
            // The baud rate travels as four data bytes in the machine's byte order, as
            // BitConverter produces them.
            VendorRequest(CP210X_SET_BAUDRATE, 0, BitConverter.GetBytes(baudrate));
            // The value packs data bits into bits 8–15, the Parity value into bits 4–7 and the
            // stop code into bits 0–3. For example, 8 data bits, Parity.Even (2) and Two stop bits
            // give 0x0822.
            VendorRequest(CP210X_SET_LINE_CTL, (dataBits << 8) | ((int)parity << 4) | stop, null);
            // DTR and RTS driven high (with their mask bits) when handshaking.
            VendorRequest(CP210X_SET_MHS, handshaking ? 0x0303 : 0x0300, null);
        }

        public int Write(ref byte[] buffer, int offset, int size)
        {
            // The slice is copied out so that WriteData receives a buffer holding exactly the
            // bytes to send, starting at index 0.
            byte[] packet = new byte[size];
            Array.Copy(buffer, offset, packet, 0, size);
            // The method returns -1 on failure. On success it returns size itself, not a count
            // reported by the driver.
            if (!Succeeded(DeviceWriter.WriteData(ref packet, 0), "write"))
                return -1;
            int fifo = DeviceWriter.EndPointFifoSize;
            // A zero-length packet follows any write whose length is an exact multiple of the FIFO
            // size. With a FIFO of 64, a write of 128 bytes gets one and a write of 100 does not.
            if (SendExtraEmptyPacket && fifo > 0 && size % fifo == 0)
            {
                byte[] empty = new byte[0];
                DeviceWriter.WriteData(ref empty, 0);
            }
            return size;
        }

        public int WriteUntilSize(ref byte[] buffer, int offset, int size)
        {
            // The data is split into chunks of MaxBulkWriteSize, or sent as one chunk when that
            // size is not positive. For example, 10000 bytes with a chunk size of 4096 go out as
            // 4096, 4096 and 1808.
            int chunk = DeviceWriter.MaxBulkWriteSize > 0 ? DeviceWriter.MaxBulkWriteSize : size;
            int written = 0;
            while (written < size)
            {
                int n = Write(ref buffer, offset + written, Math.Min(chunk, size - written));
                // The loop stops at the first failed chunk and returns the count written so far. A
                // size of 0 writes nothing and returns 0.
                if (n < 0)
                    return written;
                written += n;
            }
            return written;
        }

        public int ReadBytes(ref byte[] buffer, int maxSize)
        {
            // The request is clamped to the buffer length, and the data is always placed at offset
            // 0.
            return ReadUntilSize(ref buffer, 0, Math.Min(maxSize, buffer.Length));
        }

        public int ReadUntilSize(ref byte[] buffer, int offset, int size)
        {
            // The method returns -1 when the device is closed, which keeps that case apart from 0,
            // meaning nothing is queued.
            if (!IsOpen)
                return -1;
            // Only one poll is made, so the method does not wait for size bytes. With 5 bytes
            // queued and size 8, it copies and returns 5.
            Poll();
            int count = Math.Min(size, _received.Count);
            _received.CopyTo(0, buffer, offset, count);
            _received.RemoveRange(0, count);
            return count;
        }

        public void EnablePnpEvents(bool enable)
        {
            InitializeForDiscovery();
            if (enable)
            {
                _device.PnPAddNotification += RaiseDeviceAddRemove;
                _device.PnPRemoveNotification += RaiseDeviceAddRemove;
            }
            else
            {
                _device.PnPAddNotification -= RaiseDeviceAddRemove;
                _device.PnPRemoveNotification -= RaiseDeviceAddRemove;
            }
            // A failure here is only reported through Error; the handlers attached above stay
            // attached.
            Succeeded(_device.EnablePnPEvents(USBIO_GUID, enable), "set plug and play notification");
        }

        public void Disconnect()
        {
            // Each pipe is aborted, unbound and closed in that order. A null pipe is skipped, so
            // Disconnect also works before Initialize.
            foreach (UsbIoDeviceInstance pipe in new[] { DeviceReader, DeviceWriter })
            {
                if (pipe != null)
                {
                    pipe.AbortPipe();
                    pipe.Unbind();
                    pipe.CloseDevice();
                }
            }
            if (_device != null)
                _device.CloseDevice();
            // Clearing the queue keeps bytes from this connection from reaching the next one.
            _received.Clear();
            IsOpen = false;
        }

        private bool OpenPipe(UsbIoDeviceInstance pipe, int index, byte endpoint)
        {
            // The pipe is bound to its endpoint only after the open succeeds.
            return Succeeded(pipe.OpenDevice(index), "open pipe") && Succeeded(pipe.Bind(endpoint), "bind pipe");
        }

        /// <summary>Moves whatever the IN pipe holds into the receive queue.</summary>
        private void Poll()
        {
            // The method does nothing while closed or while the reader reports no positive read
            // size.
            if (!IsOpen || DeviceReader == null || DeviceReader.MaxBulkReadSize <= 0)
                return;
            byte[] buffer = new byte[DeviceReader.MaxBulkReadSize];
            int count = 0;
            // One ReadData call is made per poll, and only the first count bytes of the buffer are
            // queued.
            if (DeviceReader.ReadData(ref buffer, ref count) == USBIOCOM_ERR_CODES.USBIO_ERR_SUCCESS && count > 0)
            {
                for (int i = 0; i < count; i++)
                    _received.Add(buffer[i]);
            }
        }

        private void VendorRequest(int request, int value, byte[] data)
        {
            int errorCode;
            // A request with no data, which carries only its value, gets an empty buffer.
            byte[] buffer = data ?? new byte[0];
            // Type 2 = vendor, recipient 1 = interface, as the CP2102 expects.
            _device.Device.ClassOrVendorOutRequest(ref buffer, 2, (int)USBIOCOM_REQUEST_RECIPIENT.Interface, request, value, 0, out errorCode);
            Succeeded((USBIOCOM_ERR_CODES)errorCode, "CP2102 request " + request);
        }

        private void RaiseDeviceAddRemove()
        {
            // The same event fires for both arrival and removal, and it carries no argument saying
            // which one happened.
            if (DeviceAddRemoveNotification != null)
                DeviceAddRemoveNotification();
        }

        private bool Succeeded(USBIOCOM_ERR_CODES code, string action)
        {
            // Only success returns true. Any other code raises Error with the action and the code
            // in eight hex digits.
            if (code == USBIOCOM_ERR_CODES.USBIO_ERR_SUCCESS)
                return true;
            if (Error != null)
                Error(string.Format("USB {0} failed: 0x{1:X8}", action, (int)code));
            return false;
        }
    }
}
