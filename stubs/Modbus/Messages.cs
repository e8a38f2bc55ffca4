// Stand-in for the NModbus library (Modbus.dll, not served here): the message interfaces,
// the slave exception and the small utilities part 010 calls, written from its callers.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Modbus
{
    /// <summary>Raised when the slave answers with an exception reply (function code | 0x80).</summary>
    public class SlaveException : Exception
    {
        public SlaveException(byte functionCode, byte slaveExceptionCode)
            : base(string.Format("Slave exception {0} for function code {1}", slaveExceptionCode, functionCode & 0x7F))
        {
            FunctionCode = functionCode;
            SlaveExceptionCode = slaveExceptionCode;
        }

        public byte FunctionCode { get; private set; }
        public byte SlaveExceptionCode { get; private set; }
    }
}

namespace Modbus.Message
{
    /// <summary>A Modbus message; MessageFrame is slave address + protocol data unit.</summary>
    public interface IModbusMessage
    {
        byte FunctionCode { get; set; }
        byte SlaveAddress { get; set; }
        ushort TransactionId { get; set; }
        byte[] MessageFrame { get; }
        byte[] ProtocolDataUnit { get; }
        void Initialize(byte[] frame);
    }

    /// <summary>
    /// A message whose length the RTU transport learns from the message itself: BaseMessageSize
    /// bytes (from the slave address on), then PayloadSize(those bytes) more, then the CRC.
    /// </summary>
    public interface ICustomModbusMessage : IModbusMessage
    {
        int BaseMessageSize();
        int PayloadSize(byte[] frame);
    }
}

namespace Modbus.Utility
{
    public static class ModbusUtility
    {
        /// <summary>"0012AB" gives 00 12 AB.</summary>
        public static byte[] HexToBytes(string hex)
        {
            if (hex == null) throw new ArgumentNullException("hex");
            if (hex.Length % 2 != 0) throw new FormatException("Hex string must have an even number of characters.");
            byte[] bytes = new byte[hex.Length / 2];
            for (int i = 0; i < bytes.Length; i++)
                bytes[i] = Convert.ToByte(hex.Substring(i * 2, 2), 16);
            return bytes;
        }

        public static uint GetUInt32(ushort highOrderValue, ushort lowOrderValue)
        {
            return ((uint)highOrderValue << 16) | lowOrderValue;
        }

        /// <summary>Big-endian byte pairs to host UInt16 values.</summary>
        public static ushort[] NetworkBytesToHostUInt16(byte[] networkBytes)
        {
            if (networkBytes == null) throw new ArgumentNullException("networkBytes");
            if (networkBytes.Length % 2 != 0) throw new FormatException("Array must have an even number of bytes.");
            ushort[] result = new ushort[networkBytes.Length / 2];
            for (int i = 0; i < result.Length; i++)
                result[i] = (ushort)((networkBytes[2 * i] << 8) | networkBytes[2 * i + 1]);
            return result;
        }

        /// <summary>Modbus RTU CRC-16 (polynomial 0xA001, start 0xFFFF), low byte first.</summary>
        internal static byte[] CalculateCrc(byte[] data, int count)
        {
            ushort crc = 0xFFFF;
            for (int i = 0; i < count; i++)
            {
                crc ^= data[i];
                for (int bit = 0; bit < 8; bit++)
                    crc = (crc & 1) != 0 ? (ushort)((crc >> 1) ^ 0xA001) : (ushort)(crc >> 1);
            }
            return new byte[] { (byte)(crc & 0xFF), (byte)(crc >> 8) };
        }
    }

    public static class CollectionUtility
    {
        public static T[] Slice<T>(IEnumerable<T> collection, int startIndex, int size)
        {
            if (collection == null) throw new ArgumentNullException("collection");
            return collection.Skip(startIndex).Take(size).ToArray();
        }
    }

    public static class StringUtility
    {
        public static string Join<T>(string separator, IEnumerable<T> collection)
        {
            return string.Join(separator, collection.Select(item => item.ToString()));
        }
    }
}

namespace Modbus.IO
{
    /// <summary>A byte stream the RTU transport talks through (serial port, modem, USB).</summary>
    public interface IStreamResource : IDisposable
    {
        int InfiniteTimeout { get; }
        int ReadTimeout { get; set; }
        int WriteTimeout { get; set; }
        string Name { get; }
        bool IsOpen();
        void DiscardInBuffer();
        int Read(byte[] buffer, int offset, int count);
        void Write(byte[] buffer, int offset, int count);
    }
}
