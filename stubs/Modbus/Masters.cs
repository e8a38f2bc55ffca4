// Stand-in for the NModbus library (Modbus.dll, not served here): the master classes part 010
// creates and the standard function codes it calls (1, 3, 4, 16), written from its callers.
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Net.Sockets;
using Modbus.IO;
using Modbus.Message;

namespace Modbus.Device
{
    public abstract class ModbusMaster : IDisposable
    {
        protected ModbusMaster(ModbusTransport transport)
        {
            Transport = transport;
        }

        public ModbusTransport Transport { get; private set; }

        public T ExecuteCustomMessage<T>(IModbusMessage request) where T : IModbusMessage, new()
        {
            return Transport.UnicastMessage<T>(request);
        }

        /// <summary>
        /// Unlike NModbus, which throws ArgumentException when numberOfPoints is outside 1 to 2000,
        /// this stub sends any count.
        /// </summary>
        public bool[] ReadCoils(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            byte[] data = Execute(slaveAddress, 1, startAddress, numberOfPoints).Data;
            bool[] coils = new bool[numberOfPoints];
            for (int i = 0; i < numberOfPoints; i++)
                coils[i] = (data[i / 8] & (1 << (i % 8))) != 0;
            return coils;
        }

        /// <summary>
        /// NModbus refuses counts outside 1 to 125 with ArgumentException; this stub sends any
        /// count, here and in ReadInputRegisters below.
        /// </summary>
        public ushort[] ReadHoldingRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            return Registers(Execute(slaveAddress, 3, startAddress, numberOfPoints).Data);
        }

        public ushort[] ReadInputRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            return Registers(Execute(slaveAddress, 4, startAddress, numberOfPoints).Data);
        }

        /// <summary>
        /// There is no check of data here; NModbus throws ArgumentNullException for null and
        /// ArgumentException for fewer than 1 or more than 123 values.
        /// </summary>
        public void WriteMultipleRegisters(byte slaveAddress, ushort startAddress, ushort[] data)
        {
            List<byte> values = new List<byte> { (byte)(data.Length * 2) };
            foreach (ushort value in data)
            {
                values.Add((byte)(value >> 8));
                values.Add((byte)value);
            }
            Execute(slaveAddress, 16, startAddress, (ushort)data.Length, values.ToArray());
        }

        private StandardMessage Execute(byte slave, byte functionCode, ushort start, ushort count, byte[] extra = null)
        {
            StandardMessage request = new StandardMessage { SlaveAddress = slave, FunctionCode = functionCode };
            List<byte> pdu = new List<byte> { functionCode, (byte)(start >> 8), (byte)start, (byte)(count >> 8), (byte)count };
            if (extra != null) pdu.AddRange(extra);
            request.Pdu = pdu.ToArray();
            return Transport.UnicastMessage<StandardMessage>(request);
        }

        private static ushort[] Registers(byte[] data)
        {
            return Utility.ModbusUtility.NetworkBytesToHostUInt16(data);
        }

        public void Dispose()
        {
            Transport.Dispose();
        }
    }

    public class ModbusIpMaster : ModbusMaster
    {
        private ModbusIpMaster(ModbusTransport transport) : base(transport)
        {
        }

        /// <summary>
        /// A null client is not refused here, while NModbus throws ArgumentNullException at once.
        /// </summary>
        public static ModbusIpMaster CreateIp(TcpClient tcpClient)
        {
            return new ModbusIpMaster(new IpTransport(tcpClient, null));
        }

        /// <summary>
        /// This stub accepts a UdpClient with no default remote host; NModbus throws
        /// InvalidOperationException unless Connect has been called on it.
        /// </summary>
        public static ModbusIpMaster CreateIp(UdpClient udpClient)
        {
            return new ModbusIpMaster(new IpTransport(null, udpClient));
        }
    }

    public class ModbusSerialMaster : ModbusMaster
    {
        private ModbusSerialMaster(ModbusTransport transport) : base(transport)
        {
        }

        public static ModbusSerialMaster CreateRtu(SerialPort serialPort)
        {
            return new ModbusSerialMaster(new RtuTransport(new SerialPortStream(serialPort)));
        }

        public static ModbusSerialMaster CreateRtu(IStreamResource streamResource)
        {
            return new ModbusSerialMaster(new RtuTransport(streamResource));
        }
    }

    /// <summary>Request or reply of function codes 1, 3, 4 and 16.</summary>
    internal class StandardMessage : ICustomModbusMessage
    {
        internal byte[] Pdu = new byte[0];
        private byte[] _frame = new byte[0];

        public byte FunctionCode { get; set; }
        public byte SlaveAddress { get; set; }
        public ushort TransactionId { get; set; }
        public byte[] ProtocolDataUnit { get { return Pdu; } }

        public byte[] MessageFrame
        {
            get
            {
                byte[] frame = new byte[Pdu.Length + 1];
                frame[0] = SlaveAddress;
                Pdu.CopyTo(frame, 1);
                return frame;
            }
        }

        /// <summary>Data bytes of a read reply (after the byte count).</summary>
        internal byte[] Data
        {
            get
            {
                byte[] data = new byte[Math.Max(_frame.Length - 3, 0)];
                Array.Copy(_frame, 3, data, 0, data.Length);
                return data;
            }
        }

        public void Initialize(byte[] frame)
        {
            if (frame.Length < 3 || (frame[1] != 16 && frame.Length != 3 + frame[2]))
                throw new FormatException("Reply has the wrong length.");
            _frame = frame;
            SlaveAddress = frame[0];
            FunctionCode = frame[1];
            Pdu = new byte[frame.Length - 1];
            Array.Copy(frame, 1, Pdu, 0, Pdu.Length);
        }

        // Replies: slave, code, byte count, data (1, 3, 4) or slave, code, address, quantity (16).
        public int BaseMessageSize()
        {
            return 3;
        }

        public int PayloadSize(byte[] frame)
        {
            return frame[1] == 16 ? 3 : frame[2];
        }
    }
}
