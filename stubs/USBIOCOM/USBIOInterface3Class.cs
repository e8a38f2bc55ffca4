// Stand-in for the USBIO driver's COM interface (USBIOCOMInterOp), which is a Windows driver and
// cannot be had here. It has only the members part 015 calls. Without the environment variable
// USBIO_STANDIN it behaves like a machine with no USBIO device attached: enumeration finds none and
// every device call reports an error. With USBIO_STANDIN naming the device stand-in's address
// (127.0.0.1:PORT) it presents one device (vendor 0x17CD, product 0x0003) whose bulk pipes carry
// Modbus RTU: each request written is handed to the device stand-in as Modbus TCP, and its reply is
// what the IN pipe reads.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Sockets;

namespace USBIOCOMInterOp
{
    public enum USBIOCOM_ERR_CODES
    {
        USBIO_ERR_SUCCESS = 0,
        USBIO_ERR_FAILED = unchecked((int)0xE0001000),
        USBIO_ERR_DEVICE_NOT_OPEN = unchecked((int)0xE0001001),
        USBIO_ERR_DEVICE_NOT_FOUND = unchecked((int)0xE0001002)
    }

    public enum USBIOCOM_REQUEST_RECIPIENT
    {
        Device = 0,
        Interface = 1,
        Endpoint = 2,
        Other = 3
    }

    public class USBIOInterface3Class
    {
        private const int NotOpen = unchecked((int)0xE0001001);
        private const int NotFound = unchecked((int)0xE0001002);
        // Read at each call: the device attached is the one the variable names now (a test run starts one stand-in per test).
        private static string Address { get { return Environment.GetEnvironmentVariable("USBIO_STANDIN"); } }
        // The device's pipes are opened through separate instances; they share the link to the stand-in.
        private static readonly object Link = new object();
        private static readonly List<byte> Request = new List<byte>();
        private static readonly Queue<byte> Reply = new Queue<byte>();
        private static TcpClient _client;
        private static string _clientAddress;
        private static ushort _transaction;
        private bool _open;

        public string DevicePathName { get { return _open ? @"\\?\usb#vid_17cd&pid_0003#standin" : string.Empty; } }
        public int DeviceRequestTimeout { get; set; }
        public int EndpointFifoSize { get { return 64; } }
        public int IsOperatingAtHighSpeed { get { return 0; } }

        private void Done(out int errorCode) { errorCode = _open ? 0 : NotOpen; }

        public void EnumerateDevices(string guid, out int deviceCount) { deviceCount = string.IsNullOrEmpty(Address) ? 0 : 1; }
        public void OpenDevice(int index, out int errorCode) { _open = !string.IsNullOrEmpty(Address) && index == 0; errorCode = _open ? 0 : NotFound; }
        public void CloseDevice() { _open = false; }
        public void AddInterface(int interfaceIndex, int alternateSetting, int maxTransferSize, out int errorCode) { Done(out errorCode); }
        public void SetConfiguration(int configIndex, out int errorCode) { Done(out errorCode); }
        public void GetConfiguration(out byte configValue, out int errorCode) { configValue = (byte)(_open ? 1 : 0); Done(out errorCode); }
        public void UnconfigureDevice(out int errorCode) { Done(out errorCode); }
        public void GetStatus(out int statusValue, int recipient, int index, out int errorCode) { statusValue = 0; Done(out errorCode); }

        /// <summary>The device descriptor: USB 2.0, 64-byte endpoint 0, vendor 0x17CD, product 0x0003.</summary>
        public void GetDeviceDescriptor(ref byte[] descriptor, ref int size, out int errorCode)
        {
            byte[] device = { 18, 1, 0x00, 0x02, 0, 0, 0, 64, 0xCD, 0x17, 0x03, 0x00, 0x00, 0x01, 1, 2, 3, 1 };
            size = _open ? Math.Min(device.Length, descriptor == null ? device.Length : descriptor.Length) : 0;
            if (descriptor == null || descriptor.Length < size) descriptor = new byte[size];
            Array.Copy(device, descriptor, size);
            Done(out errorCode);
        }
        public void GetConfigurationDescriptor(ref byte[] descriptor, ref int size, byte index, out int errorCode) { size = 0; Done(out errorCode); }
        public void GetDescriptor(ref byte[] descriptor, ref int size, int recipient, int descriptorType, int descriptorIndex, int languageId, out int errorCode) { size = 0; Done(out errorCode); }
        public void GetStringDescriptor(ref byte[] descriptor, ref int size, byte index, int languageId, out int errorCode) { size = 0; Done(out errorCode); }
        public void ClassOrVendorOutRequest(ref byte[] buffer, int requestType, int recipient, int request, int value, int index, out int errorCode) { Done(out errorCode); }
        public void Bind(byte endpointAddress, out int errorCode) { Done(out errorCode); }
        public void Unbind(out int errorCode) { Done(out errorCode); }
        public void AbortPipe(out int errorCode) { Done(out errorCode); }
        public void StartReading(int sizeOfBuffer, int numberOfBuffers, int maxErrorCount, out int errorCode) { Done(out errorCode); }
        public void StartWriting(int sizeOfBuffer, int numberOfBuffers, int maxErrorCount, int writeStatus, out int errorCode) { Done(out errorCode); }

        public void ReadData(ref byte[] buffer, out int byteCount, out int errorCode)
        {
            lock (Link)
            {
                byteCount = Math.Min(buffer.Length, Reply.Count);
                for (int i = 0; i < byteCount; i++) buffer[i] = Reply.Dequeue();
            }
            Done(out errorCode);
        }

        /// <summary>Bytes written make up an RTU request (address, PDU, CRC); a whole one goes to the stand-in.</summary>
        public void WriteData(ref byte[] buffer, int userId, out int errorCode)
        {
            Done(out errorCode);
            if (!_open) return;
            lock (Link)
            {
                Request.AddRange(buffer);
                if (Request.Count < 4 || !Crc(Request.Take(Request.Count - 2)).SequenceEqual(Request.Skip(Request.Count - 2))) return;
                try
                {
                    byte[] reply = Exchange(Request[0], Request.Skip(1).Take(Request.Count - 3).ToArray());
                    var rtu = new List<byte> { Request[0] };
                    rtu.AddRange(reply);
                    rtu.AddRange(Crc(rtu));
                    rtu.ForEach(Reply.Enqueue);
                }
                catch (Exception e) when (e is SocketException || e is System.IO.IOException || e is FormatException)
                {
                    _client = null;
                    errorCode = unchecked((int)0xE0001000);
                }
                Request.Clear();
            }
        }

        /// <summary>One Modbus TCP request (transaction, protocol 0, length, unit, PDU) to the stand-in; its reply PDU.</summary>
        private static byte[] Exchange(byte unit, byte[] pdu)
        {
            if (_client == null || _clientAddress != Address)
            {
                if (_client != null) _client.Close();
                _clientAddress = Address;
                string[] parts = _clientAddress.Split(':');
                _client = new TcpClient(parts[0], int.Parse(parts[1]));
            }
            NetworkStream stream = _client.GetStream();
            _transaction++;
            var adu = new List<byte> { (byte)(_transaction >> 8), (byte)_transaction, 0, 0, (byte)((pdu.Length + 1) >> 8), (byte)(pdu.Length + 1), unit };
            adu.AddRange(pdu);
            stream.Write(adu.ToArray(), 0, adu.Count);
            byte[] header = ReadFull(stream, 7);
            return ReadFull(stream, ((header[4] << 8) | header[5]) - 1);
        }

        private static byte[] ReadFull(NetworkStream stream, int count)
        {
            byte[] data = new byte[count];
            for (int at = 0; at < count;)
            {
                int n = stream.Read(data, at, count - at);
                if (n <= 0) throw new System.IO.IOException("the stand-in closed the connection");
                at += n;
            }
            return data;
        }

        private static byte[] Crc(IEnumerable<byte> data)
        {
            int crc = 0xFFFF;
            foreach (byte b in data)
            {
                crc ^= b;
                for (int bit = 0; bit < 8; bit++) crc = (crc & 1) != 0 ? (crc >> 1) ^ 0xA001 : crc >> 1;
            }
            return new[] { (byte)crc, (byte)(crc >> 8) };
        }

        public void ResetDevice(out int errorCode) { Done(out errorCode); }
        public void ResetPipe(out int errorCode) { Done(out errorCode); }
        // The driver's events. Reads and writes here complete within their calls and no device is plugged in or out, so none is raised.
        public event Action<object> ReadComplete, WriteComplete, WriteStatusAvailable, PnPAddNotification, PnPRemoveNotification;
        public void EnablePnPNotification(string guid, out int errorCode) { errorCode = 0; }
        public void DisablePnPNotification(string guid, out int errorCode) { errorCode = 0; }
    }
}
