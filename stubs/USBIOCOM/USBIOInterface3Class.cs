// Stand-in for the USBIO driver's COM interface (USBIOCOMInterOp), which is a Windows driver and
// cannot be had here. It has only the members part 015 calls and behaves like a machine with
// no USBIO device attached: enumeration finds none and every device call reports an error.
using System;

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

        public string DevicePathName { get { return string.Empty; } }
        public int DeviceRequestTimeout { get; set; }
        public int EndpointFifoSize { get { return 64; } }
        public int IsOperatingAtHighSpeed { get { return 0; } }

        public void EnumerateDevices(string guid, out int deviceCount) { deviceCount = 0; }
        public void OpenDevice(int index, out int errorCode) { errorCode = NotFound; }
        public void CloseDevice() { }
        public void AddInterface(int interfaceIndex, int alternateSetting, int maxTransferSize, out int errorCode) { errorCode = NotOpen; }
        public void SetConfiguration(int configIndex, out int errorCode) { errorCode = NotOpen; }
        public void GetConfiguration(out byte configValue, out int errorCode) { configValue = 0; errorCode = NotOpen; }
        public void UnconfigureDevice(out int errorCode) { errorCode = NotOpen; }
        public void GetStatus(out int statusValue, int recipient, int index, out int errorCode) { statusValue = 0; errorCode = NotOpen; }
        public void GetDeviceDescriptor(ref byte[] descriptor, ref int size, out int errorCode) { size = 0; errorCode = NotOpen; }
        public void GetConfigurationDescriptor(ref byte[] descriptor, ref int size, byte index, out int errorCode) { size = 0; errorCode = NotOpen; }
        public void GetDescriptor(ref byte[] descriptor, ref int size, int recipient, int descriptorType, int descriptorIndex, int languageId, out int errorCode) { size = 0; errorCode = NotOpen; }
        public void GetStringDescriptor(ref byte[] descriptor, ref int size, byte index, int languageId, out int errorCode) { size = 0; errorCode = NotOpen; }
        public void ClassOrVendorOutRequest(ref byte[] buffer, int requestType, int recipient, int request, int value, int index, out int errorCode) { errorCode = NotOpen; }
        public void Bind(byte endpointAddress, out int errorCode) { errorCode = NotOpen; }
        public void Unbind(out int errorCode) { errorCode = NotOpen; }
        public void AbortPipe(out int errorCode) { errorCode = NotOpen; }
        public void StartReading(int sizeOfBuffer, int numberOfBuffers, int maxErrorCount, out int errorCode) { errorCode = NotOpen; }
        public void StartWriting(int sizeOfBuffer, int numberOfBuffers, int maxErrorCount, int writeStatus, out int errorCode) { errorCode = NotOpen; }
        public void ReadData(ref byte[] buffer, out int byteCount, out int errorCode) { byteCount = 0; errorCode = NotOpen; }
        public void WriteData(ref byte[] buffer, int userId, out int errorCode) { errorCode = NotOpen; }
        public void ResetDevice(out int errorCode) { errorCode = NotOpen; }
        public void ResetPipe(out int errorCode) { errorCode = NotOpen; }
        public void EnablePnPNotification(string guid, out int errorCode) { errorCode = 0; }
        public void DisablePnPNotification(string guid, out int errorCode) { errorCode = 0; }
    }
}
