// Stand-in for the NModbus library (Modbus.dll, not served here): masters and transports that
// frame requests for Modbus TCP/UDP (MBAP header, transaction id checked) and RTU (CRC),
// written from the calls part 010 makes.
using System;
using System.IO;
using System.IO.Ports;
using System.Net.Sockets;
using Modbus.IO;
using Modbus.Message;
using Modbus.Utility;

namespace Modbus.Device
{
    public abstract class ModbusTransport : IDisposable
    {
        private int _readTimeout;
        private int _writeTimeout;

        /// <summary>Further attempts after a failed exchange (time-out, broken or wrong reply).</summary>
        public int Retries { get; set; } = 3;

        /// <summary>
        /// Both time-outs are kept in fields that start at 0 and reach the socket or port only once
        /// set. Before that they read 0, while NModbus reads the underlying stream's own time-out.
        /// </summary>
        public int ReadTimeout
        {
            get { return _readTimeout; }
            set { _readTimeout = value; ApplyTimeouts(); }
        }

        public int WriteTimeout
        {
            get { return _writeTimeout; }
            set { _writeTimeout = value; ApplyTimeouts(); }
        }

        protected abstract void ApplyTimeouts();

        /// <summary>Sends the request and returns the reply frame (slave address + PDU).</summary>
        protected abstract byte[] Exchange(IModbusMessage request, ICustomModbusMessage response);

        internal T UnicastMessage<T>(IModbusMessage request) where T : IModbusMessage, new()
        {
            int attempt = 0;
            while (true)
            {
                try
                {
                    T response = new T();
                    byte[] frame = Exchange(request, response as ICustomModbusMessage);
                    if (frame.Length < 2)
                        throw new IOException("Reply too short.");
                    if (frame[0] != request.SlaveAddress)
                        throw new IOException(string.Format("Reply from slave {0}, expected {1}.", frame[0], request.SlaveAddress));
                    if ((frame[1] & 0x80) != 0 && frame.Length >= 3)
                        throw new SlaveException(frame[1], frame[2]);
                    if (frame[1] != request.FunctionCode)
                        throw new IOException(string.Format("Reply for function {0}, expected {1}.", frame[1], request.FunctionCode));
                    response.Initialize(frame);
                    response.TransactionId = request.TransactionId;
                    return response;
                }
                catch (Exception e) when (e is TimeoutException || e is IOException || e is SocketException)
                {
                    if (attempt++ >= Retries)
                        throw;
                }
            }
        }

        internal static void ReadExactly(Func<byte[], int, int, int> read, byte[] buffer, int offset, int count)
        {
            while (count > 0)
            {
                int n = read(buffer, offset, count);
                if (n <= 0)
                    throw new IOException("The connection closed before the whole reply arrived.");
                offset += n;
                count -= n;
            }
        }

        internal static bool IsTimeout(Exception e)
        {
            SocketException se = e as SocketException ?? e.InnerException as SocketException;
            return se != null && (se.SocketErrorCode == SocketError.TimedOut || se.SocketErrorCode == SocketError.WouldBlock);
        }

        public virtual void Dispose()
        {
        }
    }

    /// <summary>Modbus TCP or UDP: MBAP header (transaction id, protocol 0, length, unit id) + PDU.</summary>
    internal class IpTransport : ModbusTransport
    {
        private readonly TcpClient _tcp;
        private readonly UdpClient _udp;
        private NetworkStream _stream;  // taken once: a broken link then fails with an I/O error (GetStream throws InvalidOperationException once the socket is marked not connected)
        private ushort _transactionId;

        internal IpTransport(TcpClient tcp, UdpClient udp)
        {
            _tcp = tcp;
            _udp = udp;
        }

        protected override void ApplyTimeouts()
        {
            Socket socket = _tcp != null ? _tcp.Client : _udp.Client;
            if (socket == null) return;
            socket.ReceiveTimeout = ReadTimeout;
            socket.SendTimeout = WriteTimeout;
        }

        protected override byte[] Exchange(IModbusMessage request, ICustomModbusMessage response)
        {
            unchecked { _transactionId++; }
            request.TransactionId = _transactionId;
            byte[] pdu = request.ProtocolDataUnit;
            byte[] adu = new byte[7 + pdu.Length];
            adu[0] = (byte)(_transactionId >> 8);
            adu[1] = (byte)_transactionId;
            adu[4] = (byte)((pdu.Length + 1) >> 8);
            adu[5] = (byte)(pdu.Length + 1);
            adu[6] = request.SlaveAddress;
            Array.Copy(pdu, 0, adu, 7, pdu.Length);

            byte[] header;
            byte[] frame;
            try
            {
                if (_tcp != null)
                {
                    NetworkStream stream = _stream ?? (_stream = _tcp.GetStream());
                    stream.Write(adu, 0, adu.Length);
                    header = new byte[6];
                    ReadExactly(stream.Read, header, 0, 6);
                    frame = new byte[(header[4] << 8) | header[5]];
                    ReadExactly(stream.Read, frame, 0, frame.Length);
                }
                else
                {
                    _udp.Send(adu, adu.Length);
                    System.Net.IPEndPoint from = null;
                    byte[] datagram = _udp.Receive(ref from);
                    if (datagram.Length < 7)
                        throw new IOException("Reply datagram too short.");
                    header = datagram;
                    frame = new byte[datagram.Length - 6];
                    Array.Copy(datagram, 6, frame, 0, frame.Length);
                }
            }
            catch (Exception e) when (IsTimeout(e))
            {
                throw new TimeoutException("No reply within the read time-out.", e);
            }

            ushort replyId = (ushort)((header[0] << 8) | header[1]);
            if (replyId != _transactionId)
                throw new IOException(string.Format("Reply transaction id {0}, expected {1}.", replyId, _transactionId));
            return frame;
        }

        public override void Dispose()
        {
            if (_tcp != null) _tcp.Close();
            if (_udp != null) _udp.Close();
        }
    }

    /// <summary>Modbus RTU over a byte stream: slave address + PDU + CRC-16.</summary>
    internal class RtuTransport : ModbusTransport
    {
        private readonly IStreamResource _stream;

        internal RtuTransport(IStreamResource stream)
        {
            _stream = stream;
        }

        protected override void ApplyTimeouts()
        {
            _stream.ReadTimeout = ReadTimeout;
            _stream.WriteTimeout = WriteTimeout;
        }

        protected override byte[] Exchange(IModbusMessage request, ICustomModbusMessage response)
        {
            if (response == null)
                throw new NotSupportedException("RTU replies need ICustomModbusMessage to give their length.");
            byte[] frame = request.MessageFrame;
            byte[] crc = ModbusUtility.CalculateCrc(frame, frame.Length);
            byte[] adu = new byte[frame.Length + 2];
            Array.Copy(frame, adu, frame.Length);
            adu[frame.Length] = crc[0];
            adu[frame.Length + 1] = crc[1];
            _stream.DiscardInBuffer();
            _stream.Write(adu, 0, adu.Length);

            // Slave address and function code first; an exception reply carries one code byte.
            byte[] reply = new byte[2];
            ReadExactly(_stream.Read, reply, 0, 2);
            int length = (reply[1] & 0x80) != 0 ? 3 : Math.Max(response.BaseMessageSize(), 2);
            reply = Grow(reply, length);
            if ((reply[1] & 0x80) == 0)
                reply = Grow(reply, length + response.PayloadSize(reply));
            byte[] withCrc = Grow(reply, reply.Length + 2);
            byte[] expected = ModbusUtility.CalculateCrc(withCrc, reply.Length);
            if (withCrc[reply.Length] != expected[0] || withCrc[reply.Length + 1] != expected[1])
                throw new IOException("Reply CRC check failed.");
            return reply;
        }

        private byte[] Grow(byte[] frame, int length)
        {
            if (length <= frame.Length) return frame;
            byte[] grown = new byte[length];
            Array.Copy(frame, grown, frame.Length);
            ReadExactly(_stream.Read, grown, frame.Length, length - frame.Length);
            return grown;
        }

        public override void Dispose()
        {
            _stream.Dispose();
        }
    }

    /// <summary>Lets a SerialPort serve as the RTU stream.</summary>
    internal class SerialPortStream : IStreamResource
    {
        private readonly SerialPort _port;

        internal SerialPortStream(SerialPort port)
        {
            _port = port;
        }

        public int InfiniteTimeout { get { return SerialPort.InfiniteTimeout; } }
        public int ReadTimeout { get { return _port.ReadTimeout; } set { _port.ReadTimeout = value; } }
        public int WriteTimeout { get { return _port.WriteTimeout; } set { _port.WriteTimeout = value; } }
        public string Name { get { return _port.PortName; } }
        public bool IsOpen() { return _port.IsOpen; }
        public void DiscardInBuffer() { _port.DiscardInBuffer(); }
        public int Read(byte[] buffer, int offset, int count) { return _port.Read(buffer, offset, count); }
        public void Write(byte[] buffer, int offset, int count) { _port.Write(buffer, offset, count); }
        public void Dispose() { _port.Dispose(); }
    }
}
