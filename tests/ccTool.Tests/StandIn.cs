/*
 * Runs the DeviceStandIn program as a separate mono process on a free loopback port and opens a
 * Modbus TCP connection to it. The constructor picks the port and starts the process; Connect
 * keeps the connection it makes so that Dispose can close it. Stop ends the process and leaves
 * that connection open, and Start can run it again on the same Port. Tests in the assembly run one
 * at a time.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Basler.BESTCOMSPro.Communications;

[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace ccTool.Tests
{
    /// <summary>The device stand-in (stubs/DeviceStandIn) on a free port of 127.0.0.1, and a connection to it.</summary>
    internal sealed class StandIn : IDisposable
    {
        private readonly string _options;
        private Process _process;
        private IConnection _connection;
        internal readonly int Port;

        internal StandIn(string options = "")
        {
            // Binding to port 0 makes the operating system choose a free port; the listener is
            // stopped at once so the process can bind that port itself.
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            Port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            _options = options;
            Start();
        }

        /// <summary>Starts the stand-in's process on Port, and waits until it answers.</summary>
        internal void Start()
        {
            // Walks up from the test output folder until a folder holds out/DeviceStandIn.exe.
            // TrimEnd('/') makes GetDirectoryName drop the last folder rather than only a trailing
            // slash.
            string dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "out", "DeviceStandIn.exe"))) dir = Path.GetDirectoryName(dir.TrimEnd('/'));
            // The program is told to run for 120 seconds, and any options given to the constructor
            // are appended to its arguments.
            _process = Process.Start(new ProcessStartInfo("mono", string.Format("\"{0}\" --port {1} --seconds 120 {2}", Path.Combine(dir, "out", "DeviceStandIn.exe"), Port, _options))
            {
                UseShellExecute = false,
                RedirectStandardInput = true
            });
            // Polls up to 300 times at 100 ms, about 30 seconds, and returns on the first TCP
            // connection the process accepts.
            for (int i = 0; i < 300; i++)
            {
                try
                {
                    using (new TcpClient("127.0.0.1", Port)) return;
                }
                catch (SocketException)
                {
                    Thread.Sleep(100);
                }
            }
            throw new InvalidOperationException("the stand-in did not start");
        }

        internal IConnection Connect()
        {
            ConnectionParameters parms = new ConnectionParameters { ConnectionMethod = ConnectionMethod.Ethernet, ModBusAddress = 1 };
            ((IConnectionParms)parms).ConnectionHost = new EthernetHost { Description = "stand-in " + Port, IPAddressText = "127.0.0.1", Port = Port, Protocol = EthernetProtocol.TCP };
            ModbusConnection connection = new ModbusConnection(parms);
            // Kept so Dispose can disconnect it; a later Connect replaces the reference.
            _connection = connection;
            if (!connection.Connect()) throw new InvalidOperationException("no connection to the stand-in");
            return connection;
        }

        /// <summary>The stand-in stops answering: its process ends, the connection to it left open.</summary>
        internal void Stop()
        {
            // WaitForExit makes sure the process has gone before the test goes on, so the next
            // request meets a closed peer.
            _process.Kill();
            _process.WaitForExit();
        }

        /// <summary>Connections to one address share one socket, so the connection is closed with the stand-in.</summary>
        public void Dispose()
        {
            if (_connection != null)
            {
                _connection.Disconnect();
                _connection.Dispose();
            }
            // The process may already have exited by itself or through Stop, so it is killed only
            // while it still runs.
            if (!_process.HasExited) _process.Kill();
            _process.Dispose();
        }
    }
}
