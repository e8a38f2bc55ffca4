using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    // The engine's names for connection methods, data types and block kinds that the block
    // classes switch on, given as the program's own values. Methods this program has no
    // connection for get values of their own, outside ConnectionMethod, so their cases stay
    // apart and are never taken.

    /// <summary>Connection methods the autotune block knows; only USB runs the tuning task.</summary>
    internal static class ConnectionMethodEnum
    {
        internal const ConnectionMethod None = ConnectionMethod.None;
        internal const ConnectionMethod FrontPanelUsb = ConnectionMethod.USB;
        internal const ConnectionMethod RearPortUsb = (ConnectionMethod)0x1000;
        internal const ConnectionMethod CsmPortUsb = (ConnectionMethod)0x1001;
        internal const ConnectionMethod BaslerHubUsb = (ConnectionMethod)0x1002;
        internal const ConnectionMethod CsmPortLan = (ConnectionMethod)0x1003;
        internal const ConnectionMethod Dnp3Tcp = (ConnectionMethod)0x1004;
        internal const ConnectionMethod GooseUdp = (ConnectionMethod)0x1005;
        internal const ConnectionMethod Iec61850Udp = (ConnectionMethod)0x1006;
        internal const ConnectionMethod Mirrored = (ConnectionMethod)0x1007;
        internal const ConnectionMethod NetworkUdp = (ConnectionMethod)0x1008;
        internal const ConnectionMethod SerialUdp = (ConnectionMethod)0x1009;
        internal const ConnectionMethod NetworkOverSerial = (ConnectionMethod)0x100A;
        internal const ConnectionMethod ModbusTcp = (ConnectionMethod)0x100B;
        internal const ConnectionMethod IntraRelayLan = (ConnectionMethod)0x100C;
        internal const ConnectionMethod ModbusSerial = (ConnectionMethod)0x100D;
        internal const ConnectionMethod BaslerHubCell = (ConnectionMethod)0x100E;
    }

    /// <summary>Connection types of the real-time monitor; Ethernet and USB run its task.</summary>
    internal static class ConnectTypes
    {
        internal const ConnectionMethod Ethernet = ConnectionMethod.Ethernet;
        internal const ConnectionMethod Usb = ConnectionMethod.USB;
        internal const ConnectionMethod EthernetAndRadio = (ConnectionMethod)0x2000;
        internal const ConnectionMethod EthernetViaUsb = (ConnectionMethod)0x2001;
        internal const ConnectionMethod Radio = (ConnectionMethod)0x2002;
        internal const ConnectionMethod RadioViaSel2488 = (ConnectionMethod)0x2003;
        internal const ConnectionMethod Rs232 = (ConnectionMethod)0x2004;
        internal const ConnectionMethod Telnet = (ConnectionMethod)0x2005;
        internal const ConnectionMethod Terminal = (ConnectionMethod)0x2006;
        internal const ConnectionMethod TerminalWithoutTimestamps = (ConnectionMethod)0x2007;
        internal const ConnectionMethod DtaDirect = (ConnectionMethod)0x2008;
        internal const ConnectionMethod DtaTelnet = (ConnectionMethod)0x2009;
        internal const ConnectionMethod FileSystem = (ConnectionMethod)0x200A;
        internal const ConnectionMethod InternalTerminal = (ConnectionMethod)0x200B;
    }

    /// <summary>Communication methods the SSE block runs its task over: serial and Ethernet.</summary>
    internal static class CommMethod
    {
        internal const ConnectionMethod COM_DIRECT = ConnectionMethod.Serial;
        internal const ConnectionMethod TCP = ConnectionMethod.Ethernet;
        internal const ConnectionMethod MODBUS_RTU = (ConnectionMethod)0x3000;
        internal const ConnectionMethod MODBUS_TCP = (ConnectionMethod)0x3001;
    }

    /// <summary>Logger channel types: INT is a 16-bit number, the others 32-bit.</summary>
    internal static class CMPDataType
    {
        internal const IODataType dtINT = IODataType.Short;
        internal const IODataType dtSTAT = IODataType.Logic_32;
        internal const IODataType dtSPSHandle = IODataType.Dword;
        internal const IODataType dtSPS = IODataType.Long;
    }

    /// <summary>Event recorder channel types stored in 16 bits.</summary>
    internal static class DataType
    {
        internal const IODataType BOOLEAN = IODataType.Logic_16;
        internal const IODataType INTEGER = IODataType.Short;
        internal const IODataType FLOAT = IODataType.Word;
    }

    /// <summary>Special-function codes: the first two letters of the block's name ("EV" for EVNT).</summary>
    internal enum EBlockType : ushort
    {
        EVENT_RECORDER = ('E' << 8) + 'V'
    }

    /// <summary>A block chosen for execution whose slots are not yet set has strategy 0.</summary>
    internal enum BlockExecutionStrategy
    {
        Selected = 0
    }
}
