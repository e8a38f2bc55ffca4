/*
 * Wraps one USBIOInterface3Class COM object. Each SDK call's integer error output is returned as
 * USBIOCOM_ERR_CODES, and several calls fill an unknown result with a default code when the COM
 * call throws. Read and write counters are kept, and the bulk transfer sizes are derived when
 * reading or writing starts. The COM object's events are re-raised as parameterless events, with
 * ReadComplete passed on only if asked for at construction. MaxBulkReadSize and MaxBulkWriteSize
 * stay zero until StartReading and StartWriting have run.
 */
using System;
using USBIOCOMInterOp;

namespace Basler.BESTCOMSPro.PhysicalLayer
{
    #region class UsbIoDeviceInstance
    /// <summary>
    /// USBIO Device instance class
    /// </summary>
    internal class UsbIoDeviceInstance
    {
        #region Members

        #region Members Read Only

        #region Constants
        //Descriptor sizes in bytes
        public const int DEVICE_DESC_SIZE = 18;
        /// <summary>
        /// Descriptor byte sizes exposed for callers; nothing in this class reads these constants.
        /// </summary>
        public const int CONFIG_DESC_SIZE = 9;
        public const int ENDPOINT_DESC_SIZE = 7;
        public const int STR_DESC_MANUFACTURER_SIZE = 100;
        public const int STR_DESC_PRODUCT_SIZE = 100;
        public const int STR_DESC_CONFIGURATION_SIZE = 100;
        public const int STR_DESC_TRANS_TYPE_SIZE = 100;
        public const int STR_DESC_SERIAL_NUM_SIZE = 50;

        // Number of IOCTL transfer buffers when running as Full Speed
        public const int NUM_OF_TRANSFER_BUFFERS_FULL = 32;
        // Number of IOCTL transfer buffers when running as High Speed
        public const int NUM_OF_TRANSFER_BUFFERS_HIGH = 32;
        // Maximum Transfer Error count
        public const int MAX_TRANSFER_ERROR_COUNT = 20;
        // Full-Speed FIFO size
        public const int MAX_FIFO_FULL_SPEED = 64;
        #endregion

        /// <summary>
        /// Assigned once, in the constructor, through the _device setter, which also subscribes the
        /// COM event handlers.
        /// </summary>
        private USBIOCOMInterOp.USBIOInterface3Class _deviceField;
        /// <summary>
        /// Fixed at construction; gates only ReadComplete forwarding and no other event.
        /// </summary>
        private readonly bool _handleReadComplete;


        #region Property
        /// <summary>
        /// The setter subscribes all five COM events whenever a non-null object is assigned, so the
        /// forwarding handlers below receive the object's notifications.
        /// </summary>
        private USBIOInterface3Class _device
        {
            get 
            {
                return _deviceField; 
            }
            set
            {
                _deviceField = value;
                if (_deviceField != null)
                {
                    _deviceField.ReadComplete += ReadComplete_Handler;
                    _deviceField.WriteComplete += WriteComplete_Handler;
                    _deviceField.WriteStatusAvailable += WriteStatusAvailable_Handler;
                    _deviceField.PnPAddNotification += PnPAddNotification_Handler;
                    _deviceField.PnPRemoveNotification += PnPRemoveNotification_Handler;
                }
            }
        } 

        public USBIOCOMInterOp.USBIOInterface3Class Device { get { return _device; } }

        public bool HandleReadComplete { get { return _handleReadComplete; } }

        /// <summary>
        /// At high speed, this is the size the device object reports; otherwise it is the fixed
        /// 64-byte full-speed FIFO. It is evaluated again on each access, so it can change if the
        /// speed status changes.
        /// </summary>
        public int EndPointFifoSize
        {
            get
            {
                if (GetHighSpeedOperationStatus())
                {
                    return _device.EndpointFifoSize;
                }
                else
                {
                    return MAX_FIFO_FULL_SPEED;
                }
            }
        }
        /// <summary>
        /// The same 4096 is the transfer size passed for every interface in AddInterfaces.
        /// </summary>
        public int MaxTransferSize { get { return _maxTransferSize; } }
    
        /// <summary>
        /// Zero until StartReading runs; at full speed it then becomes 64 × 32 = 2048.
        /// </summary>
        public int MaxBulkReadSize { get { return _maxBulkReadSize; } }

        public int MaxBulkWriteSize { get { return _maxBulkWriteSize; } }
      
        #endregion

        #endregion

        #region Properties Read Only

        /// <summary>
        /// The read and write counters only grow, through ReadData and WriteData, and nothing in
        /// this class resets them.
        /// </summary>
        public long ReadCount { get { return _readCount; } }

        public long WriteCount { get { return _writeCount; } }

        public long BytesRead { get { return _bytesRead; } }

        public long BytesWritten { get { return _bytesWritten; } }

        /// <summary>
        /// Returns an empty string instead of failing when no device object exists.
        /// </summary>
        public string DevicePathName
        {
            get
            {
                if (_device != null)
                {
                    return _device.DevicePathName;
                }
                else
                {
                    return string.Empty;
                }
            }
        }

        #endregion

        #region Variables
        long _readCount;
        long _writeCount;
        long _bytesRead;
        long _bytesWritten;
        /// <summary>
        /// Compile-time constant, so MaxTransferSize is always 4096.
        /// </summary>
        const int _maxTransferSize = 4096;
        int _maxBulkReadSize;
        int _maxBulkWriteSize;
        #endregion

        #region Events
        /// <summary>
        /// Each event carries no arguments; the COM sender object is dropped by the handlers below.
        /// </summary>
        public event ReadCompleteEventHandler ReadComplete;
        public event WriteCompleteEventHandler WriteComplete;
        public event WriteStatusAvailableEventHandler WriteStatusAvailable;
        public event PnPAddNotificationEventHandler PnPAddNotification;
        public event PnPRemoveNotificationEventHandler PnPRemoveNotification;
        #endregion
        #endregion

        #region Constructor
        /// <summary>
        /// With the default of false, ReadComplete is never raised, even if handlers are attached.
        /// </summary>
        public UsbIoDeviceInstance(bool handleReadEvent = false)
        {
            _device = new USBIOCOMInterOp.USBIOInterface3Class();

            _handleReadComplete = handleReadEvent;
        }
        #endregion

        #region Methods - USB IO 3.0 SDK API Wrappers

        #region int EnumerateDevices(string Guid)
        /// <summary>
        /// Returns the device count the COM call wrote to its out parameter.
        /// </summary>
        public int EnumerateDevices(string Guid)
        {
            int DevCount;
            _device.EnumerateDevices(Guid, out DevCount);
            return DevCount;
        }
        #endregion

        #region USBIOCOM_ERR_CODES OpenDevice(int index)
        /// <summary>
        /// The integer code is cast directly to the enum, so a code with no named member still
        /// comes back as that numeric value.
        /// </summary>
        public USBIOCOM_ERR_CODES OpenDevice(int index)
        {
            int ErrorCode;
            _device.OpenDevice(index, out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region void CloseDevice()
        public void CloseDevice()
        {
            _device.CloseDevice();
        }
        #endregion

        #region USBIOCOM_ERR_CODES AddInterfaces(int count)
        /// <summary>
        /// Adds interfaces 0 to count-1, each with 0 as the second argument and a 4096-byte
        /// transfer size, and stops at the first nonzero error code. Example: count 3 with a
        /// failure on interface 1 means interface 2 is never added, and that failure's code is
        /// returned. With count 0 nothing is called and 0 is returned.
        /// </summary>
        public USBIOCOM_ERR_CODES AddInterfaces(int count)
        {
            int ErrorCode = 0;
            //Add IN and OUT pipes
            for (int i = 0; (i < count) && (ErrorCode == 0); i++)
            {
                _device.AddInterface(i, 0, _maxTransferSize, out ErrorCode);
            }

            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES SetConfiguration()
        /// <summary>
        /// Configures with index 0. If the first attempt returns exactly this one code, it is tried
        /// once more, and the second result is returned whatever it is.
        /// </summary>
        public USBIOCOM_ERR_CODES SetConfiguration()
        {
            int ErrorCode;
            _device.SetConfiguration(0, out ErrorCode);

            if (ErrorCode == unchecked((int)0xE0002000))
            {
                _device.SetConfiguration(0, out ErrorCode);
            }

            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES GetConfiguration(out byte configValue)
        /// <summary>
        /// configValue is whatever the COM call writes; check the returned code before using it.
        /// </summary>
        public USBIOCOM_ERR_CODES GetConfiguration(out byte configValue)
        {
            int ErrorCode;
            _device.GetConfiguration(out configValue, out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES UnConfigureDevice()
        public USBIOCOM_ERR_CODES UnConfigureDevice()
        {
            int ErrorCode;
            _device.UnconfigureDevice(out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES GetStatus(ref int statusValue, USBIOCOM_REQUEST_RECIPIENT recepient, int index)
        /// <summary>
        /// Any exception from the COM call is swallowed, and the preset code is returned in its
        /// place, so callers see a failure as an error code, never as an exception.
        /// </summary>
        public USBIOCOM_ERR_CODES GetStatus(ref int statusValue, USBIOCOM_REQUEST_RECIPIENT recepient, int index)
        {
            int ErrorCode = unchecked((int)0xE0001000);
            try
            {
                _device.GetStatus(out statusValue, (int)recepient, index, out ErrorCode);
            }
            catch(Exception)
            {
                
            }
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region bool GetHighSpeedOperationStatus()
        /// <summary>
        /// Queried live from the device each time; EndPointFifoSize and both Start methods each
        /// call it.
        /// </summary>
        public bool GetHighSpeedOperationStatus()
        {
            return Convert.ToBoolean(_device.IsOperatingAtHighSpeed);
        }
        #endregion

        #region USBIOCOM_ERR_CODES GetDeviceDescriptor(out byte[] descriptor, ref int size)
        /// <summary>
        /// Allocates a buffer of the requested size and passes it and size by reference. Callers
        /// should use the size value left after the call, not assume the whole array was filled.
        /// </summary>
        public USBIOCOM_ERR_CODES GetDeviceDescriptor(out byte[] descriptor, ref int size)
        {
            int ErrorCode;
            byte[] TempDescArr = new byte[size];
            _device.GetDeviceDescriptor(ref TempDescArr, ref size, out ErrorCode);
            descriptor = TempDescArr;
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES GetConfigurationDescriptor(out byte[] descriptor, ref int size)
        /// <summary>
        /// Always asks for configuration descriptor 0, the same index SetConfiguration uses.
        /// </summary>
        public USBIOCOM_ERR_CODES GetConfigurationDescriptor(out byte[] descriptor, ref int size)
        {
            int ErrorCode;
            byte[] TempDescArr = new byte[size];
            _device.GetConfigurationDescriptor(ref TempDescArr, ref size, (byte)0, out ErrorCode);
            descriptor = TempDescArr;
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES GetEndpointDescriptor(out byte[] descriptor, ref int size, EndPointIndices index, int langID = 1033)
        /// <summary>
        /// Goes through the generic descriptor request with fixed arguments 2 and 5, passing the
        /// EndPointIndices value as the index; the default language ID is 1033, US English.
        /// </summary>
        public USBIOCOM_ERR_CODES GetEndpointDescriptor(out byte[] descriptor, ref int size, EndPointIndices index, int langID = 1033)
        {
            int ErrorCode;
            byte[] TempDescArr = new byte[size];
            _device.GetDescriptor(ref TempDescArr, ref size, 2, 5, (int)index, langID, out ErrorCode);
            descriptor = TempDescArr;
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES GetStringDescriptor(out byte[] descriptor, ref int size, StringDescriptorTypes index, int langID = 1033)
        public USBIOCOM_ERR_CODES GetStringDescriptor(out byte[] descriptor, ref int size, StringDescriptorTypes index, int langID = 1033)
        {
            int ErrorCode;
            // The enum's numeric value becomes the string index. Example: Manufacturer gives 1 and
            // SerialNumber gives 5, since the members count up from AllLanguageIds = 0.
            byte StringIndex = Convert.ToByte(index);
            byte[] TempDescArr = new byte[size];
            _device.GetStringDescriptor(ref TempDescArr, ref size, StringIndex, langID, out ErrorCode);
            descriptor = TempDescArr;
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES Bind(byte Address)
        public USBIOCOM_ERR_CODES Bind(byte Address)
        {
            int ErrorCode;
            _device.Bind(Address, out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES Unbind()
        public USBIOCOM_ERR_CODES Unbind()
        {
            int ErrorCode;
            _device.Unbind(out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES AbortPipe()
        public USBIOCOM_ERR_CODES AbortPipe()
        {
            int ErrorCode;
            _device.AbortPipe(out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES StartReading(int maxErrorCount = MAX_TRANSFER_ERROR_COUNT)
        /// <summary>
        /// Uses 32 buffers of EndPointFifoSize bytes at either speed. Example at full speed: 64 ×
        /// 32 = 2048 is stored as MaxBulkReadSize. The size is stored even when the returned code
        /// is an error.
        /// </summary>
        public USBIOCOM_ERR_CODES StartReading(int maxErrorCount = MAX_TRANSFER_ERROR_COUNT)
        {
            int ErrorCode;

            int ReadFifoSize;
            int ReadFifoNumber;

            ReadFifoSize = EndPointFifoSize;

            // Determine Data Bulk Size
            if (GetHighSpeedOperationStatus())
            {
                ReadFifoNumber = NUM_OF_TRANSFER_BUFFERS_HIGH;
            }
            else
            {
                ReadFifoNumber = NUM_OF_TRANSFER_BUFFERS_FULL;
            }

            _device.StartReading(ReadFifoSize, ReadFifoNumber, maxErrorCount, out ErrorCode);

            _maxBulkReadSize = ReadFifoSize * ReadFifoNumber;

            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES StartWriting(int maxErrorCount = MAX_TRANSFER_ERROR_COUNT, bool handleWriteStatus = false)

        /// <summary>
        /// handleWriteStatus is passed to the SDK as 1 or 0. Sizing matches StartReading, so a
        /// full-speed device also gets a MaxBulkWriteSize of 2048.
        /// </summary>
        public USBIOCOM_ERR_CODES StartWriting(int maxErrorCount = MAX_TRANSFER_ERROR_COUNT, bool handleWriteStatus = false)
        {
            int ErrorCode;
            int WriteFifoSize;
            int WriteFifoNumber;

            WriteFifoSize = EndPointFifoSize;

            // Determine Data Bulk Size
            if (GetHighSpeedOperationStatus())
            {
                WriteFifoNumber = NUM_OF_TRANSFER_BUFFERS_HIGH;
            }
            else
            {
                WriteFifoNumber = NUM_OF_TRANSFER_BUFFERS_FULL;
            }

            int WriteWTS = (handleWriteStatus ? 1 : 0);
            _device.StartWriting(WriteFifoSize, WriteFifoNumber, maxErrorCount, WriteWTS, out ErrorCode);

            _maxBulkWriteSize = WriteFifoSize * WriteFifoNumber;

            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES ReadData(ref byte[] buffer, ref int byteCount)
        /// <summary>
        /// Sets a 1000 ms device request timeout before every read. The counters advance only when
        /// the COM call does not throw, but they do advance when it returns a nonzero error code.
        /// An exception is swallowed and the preset code is returned.
        /// </summary>
        public USBIOCOM_ERR_CODES ReadData(ref byte[] buffer, ref int byteCount)
        {
            int ErrorCode = unchecked((int)0xE0001000);
            try
            {
                _device.DeviceRequestTimeout = 1000;
                _device.ReadData(ref buffer, out byteCount, out ErrorCode);
                _readCount += 1;
                _bytesRead += byteCount;
            }
            catch (Exception)
            {
            }
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES WriteData(ref byte[] buffer, int userID)
        /// <summary>
        /// Counts the whole buffer length as written, whatever code comes back. Unlike ReadData, an
        /// exception from the COM call is not caught here and reaches the caller.
        /// </summary>
        public USBIOCOM_ERR_CODES WriteData(ref byte[] buffer, int userID)
        {
            int ErrorCode;
            _device.WriteData(ref buffer, userID, out ErrorCode);
            _writeCount += 1;
            _bytesWritten += buffer.Length;
            return (USBIOCOM_ERR_CODES)ErrorCode;

        }
        #endregion

        #region USBIOCOM_ERR_CODES ResetDevice()
        public USBIOCOM_ERR_CODES ResetDevice()
        {
            int ErrorCode;
            _device.ResetDevice(out ErrorCode);
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #region USBIOCOM_ERR_CODES ResetPipe()
        /// <summary>
        /// Same pattern as ReadData: an exception becomes the preset error code instead of
        /// propagating.
        /// </summary>
        public USBIOCOM_ERR_CODES ResetPipe()
        {
            int ErrorCode = unchecked((int)0xE0001000);
            try
            {
                _device.ResetPipe(out ErrorCode);
            }
            catch (Exception)
            {
            }
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion


        #region USBIOCOM_ERR_CODES EnablePnPEvents(string Guid, bool enable)
        /// <summary>
        /// One method both registers and unregisters plug-and-play notification for the given
        /// interface GUID, depending on enable.
        /// </summary>
        public USBIOCOM_ERR_CODES EnablePnPEvents(string Guid, bool enable)
        {
            int ErrorCode;
            if (enable)
            {
                _device.EnablePnPNotification(Guid, out ErrorCode);
            }
            else
            {
                _device.DisablePnPNotification(Guid, out ErrorCode);
            }
            return (USBIOCOM_ERR_CODES)ErrorCode;
        }
        #endregion

        #endregion

        #region Methods - USB IO 3.0 SDK Event Handlers
        /// <summary>
        /// Forwards only when the instance was built with handleReadEvent true and a subscriber
        /// exists; otherwise the notification is dropped.
        /// </summary>
        private void ReadComplete_Handler(object Obj)
        {
            if (_handleReadComplete)
            {
                if (ReadComplete != null)
                {
                    ReadComplete();
                }
            }
        }

        /// <summary>
        /// The write-complete, write-status and plug-and-play forwarders run whenever a subscriber
        /// is attached; with none, the notification is ignored.
        /// </summary>
        private void WriteComplete_Handler(object Obj)
        {
            if (WriteComplete != null)
            {
                WriteComplete();
            }
        }

        private void WriteStatusAvailable_Handler(object Obj)
        {
            if (WriteStatusAvailable != null)
            {
                WriteStatusAvailable();
            }
        }

        private void PnPAddNotification_Handler(object Obj)
        {
            if (PnPAddNotification != null)
            {
                PnPAddNotification();
            }
        }

        private void PnPRemoveNotification_Handler(object Obj)
        {
            if (PnPRemoveNotification != null)
            {
                PnPRemoveNotification();
            }
        }
        #endregion

        #region USBIO Constants
        /// <summary>
        /// A flags enum, so attributes combine bitwise. Example: SelfPowered | BusPowered is 0x40 |
        /// 0x80 = 0xC0.
        /// </summary>
        [Flags]
        public enum ConfigurationAttributes
        {
            Reserved1 = 0x01,
            Reserved2 = 0x02,
            Reserved3 = 0x04,
            Reserved4 = 0x08,
            Reserved5 = 0x10,
            RemoteWakeUp = 0x20,
            SelfPowered = 0x40,
            BusPowered = 0x80
        }

        /// <summary>
        /// Values 0, 1 and 2 are passed as the index argument of GetEndpointDescriptor.
        /// </summary>
        public enum EndPointIndices
        {
            Default,
            Read,
            Write
        }

        /// <summary>
        /// This enum and the next two each use the four values 0 to 3.
        /// </summary>
        public enum EndpointSyncTypes
        {
            NoSync = 0x00,
            Asynchronous = 0x01,
            Adaptive = 0x02,
            Synchronous = 0x03
        }
        public enum EndpointTransferTypes
        {
            Control = 0x00,
            Isochronous = 0x01,
            Bulk = 0x02,
            Interrupt = 0x03
        }
        public enum EndpointUsageTypes
        {
            Data = 0x00,
            Feedback = 0x01,
            ExplicitFeedbackData = 0x02,
            Reserved = 0x03
        }
        /// <summary>
        /// Values 0 to 5 are turned into byte string indexes by GetStringDescriptor.
        /// </summary>
        public enum StringDescriptorTypes
        {
            AllLanguageIds,
            Manufacturer,
            Product,
            Configuration,
            TransferType,
            SerialNumber
        }
        #endregion

        #region Events
        /// <summary>
        /// Parameterless delegate types for the events this class re-raises.
        /// </summary>
        public delegate void ReadCompleteEventHandler();
        public delegate void WriteCompleteEventHandler();
        public delegate void WriteStatusAvailableEventHandler();
        public delegate void PnPAddNotificationEventHandler();
        public delegate void PnPRemoveNotificationEventHandler();

        #endregion
    }
    #endregion
}
