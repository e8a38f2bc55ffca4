namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Configuration Structure Types
    /// </summary>
    public enum ConfigStructureType : int
    {
        /// <summary>
        /// There is no explicit start value, so CnfgAddress is 0 and the rest are 1 to 3.
        /// </summary>
        CnfgAddress,
        CnfgTime,
        CnfgComm,
        CnfgEthernet,
        // ScreenLibrary (014): COM port and Modbus unit (address) settings.
        ComPort = CnfgComm,
        UnitInformation = CnfgAddress,
        // ECM2 (011): the connection setup (Ethernet) entries its Ethernet screen lists.
        ConnectionSetup = CnfgEthernet,
        // ECS-2100 (017): the Ethernet settings entry.
        EthernetConfig = CnfgEthernet
    };
}
