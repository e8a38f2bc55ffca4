Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

''' <summary>
''' This class provides a container for block output properties read from or written to the relay.
''' </summary>
Partial Friend Class BlockOutput
    Inherits BlockIO
    Implements IBlockOutput


    '---- Private Constants ---------------------------------------------------

    Private Const CURRENT_OUTPUT_VERSION_NUM As Short = 2


    '---- Private Fields --------------------------------------------------

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockOutput")


    '---- Constructors ------------------------------------------------------------------

    ''' <summary>
    ''' Create a new output in memory only
    ''' </summary>
    ''' <param name="device">device that is handling the output data</param>
    ''' <param name="blockNumber">The block number that this port belongs to</param>
    Public Sub New(device As IDevice, blockNumber As Integer)
        MyBase.New(device, blockNumber)
    End Sub

    Friend Function GetRamTablePointer() As UInteger
        ' Returns the table address. The Logic value address is set to the same value only
        ' when parsing device data.
        Return RamTableAddress
    End Function


    '---- Serialize --------------------------------------------------------------------

    Friend Overrides Sub Serialize(ar As Archive)
        If ar.IsStoring Then
            ' Stored layout: class tag, base port data, output version, then the value
            ' address.
            ar.WriteClassDefinition("CProgramBlockOutput")
            MyBase.Serialize(ar)
            ar.Write(CURRENT_OUTPUT_VERSION_NUM)
            ar.Write(RamValueAddress)
        Else
            ar.ReadClassDefinition("CProgramBlockOutput")
            MyBase.Serialize(ar)

            Dim iVersion As Short
            ar.Read(iVersion)
            Dim iValueAddress As UInteger
            ' Version 1 data has no value address, so the existing addresses are kept.
            If iVersion >= 2 Then
                ar.Read(iValueAddress)
                ' A single stored address is applied to all three configurations.
                For Each Config As ConfigType In {ConfigType.Target, ConfigType.Communication, ConfigType.Logic}
                    GetConfigData(Config).RamValueAddress = iValueAddress
                Next
            End If

            ' The port type is forced to Output after reading, regardless of what the base
            ' data held.
            _portType = PortType.Output
        End If
    End Sub

    Friend Overrides Sub Clear(config As ConfigType)
        MyBase.Clear(config)

        ' UInteger.MaxValue marks the value address as unset.
        GetConfigData(config).RamValueAddress = UInteger.MaxValue
        ClearAssignments(config)
    End Sub

    Friend Overrides Sub Merge(port As IBlockIO, Optional config As ConfigType = ConfigType.Target)
        MyBase.Merge(port, config)
        ' Units are copied from the other port for the same configuration only.
        GetConfigData(config).EngineerUnits = port.EngineerUnits(config)
    End Sub

    Friend Overrides Sub UpdateConnectionInfo(configType As ConfigType, info As BlockConnection)
        'Only update from strategy targets at this time
        If info.IsInput = False AndAlso info.HasUnits Then
            GetConfigData(configType).EngineerUnits = New EngineerUnits(info.Units)
            GetConfigData(configType).EngineerUnitsAddress = info.Units.TableAddress
            ' Switches the display to engineering units so the new units are used.
            Me.DisplayBase(configType) = NumberBaseType.Engineering_Units
        End If
    End Sub

    '---- Internal Constructors ---------------------------------------------------------------

    ''' <summary>
    ''' Method called to create an output from data read from the device
    ''' </summary>
    ''' <param name="device">The device.</param>
    ''' <param name="blockNumber">The block number associated with this port.</param>
    ''' <param name="portNameSize">Size of the port name block.</param>
    ''' <param name="deviceData">The device data.</param>
    Friend Sub New(device As IDevice, blockNumber As Integer, portNameSize As Integer,
                   deviceData As DeviceReadData)
        MyBase.New(device, blockNumber, PortType.Output, portNameSize, deviceData)
    End Sub

    ''' <summary>
    ''' Creates a new input by parsing device data.
    ''' </summary>
    ''' <param name="device">The device that contains this input.</param>
    ''' <param name="blockNumber">The block containing this input.</param>
    ''' <param name="portType">Whether the port is an OUTPUT or INPUT.</param>
    ''' <param name="portNameSize">The maximum number of characters in the IO name.</param>
    ''' <param name="deviceData">Device Data.</param>
    Protected Sub New(device As IDevice, blockNumber As Integer, portType As PortType, portNameSize As Integer,
                      deviceData As DeviceReadData)
        MyBase.New(device, blockNumber, portType, portNameSize, deviceData)
    End Sub

    Protected Overrides Sub Parse(deviceData As DeviceReadData)
        MyBase.Parse(deviceData)
        ' The Logic configuration reads its value from the table address parsed from the
        ' device.
        GetConfigData(ConfigType.Logic).RamValueAddress = RamTableAddress
    End Sub

End Class
