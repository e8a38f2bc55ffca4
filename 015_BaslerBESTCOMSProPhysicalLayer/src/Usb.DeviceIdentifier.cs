using System;
using System.IO.Ports;

namespace Basler.BESTCOMSPro.PhysicalLayer
{
    /// <summary>
    /// Enum for Usb connection layer types
    /// </summary>
    public enum USB_CONNECTIONS
    {
        USBIO,
        LIBUSB
    }

    /// <summary>
    /// Struct for USB discovery GUID object. The GUID is retrieved from discovery (from the registry) and then is fed into the opening function for a USB connection.
    /// </summary>
    public struct UsbDeviceIdentifier
    {
        public string DEVICE_GUID;
        public string ExciterName;
        public string ModelName;
        public string SerialNumber;
        public USB_CONNECTIONS conn;
        /// <summary>
        /// Device index as the enumeration reported it, which is the index UsbIO expects.
        /// </summary>
        public int Index;
        public bool Valid;
    }
}
