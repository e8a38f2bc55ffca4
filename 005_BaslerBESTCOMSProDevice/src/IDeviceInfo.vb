Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' Friend view of a device that exposes its parsed tables and settings. It inherits IDisposable, so
''' whoever creates an implementation must dispose it.
''' </summary>
Friend Interface IDeviceInfo
    Inherits IDisposable

    ReadOnly Property BlockIndexTable As BlockIndexTable

    ReadOnly Property BlockList As BlockList

    ''' <summary>
    ''' Gets or Sets configuration names for BESTCOMS connected to this device.
    ''' If the device is connected to BESTCOMS, this is the name of the configuration in BESTCOMS.
    ''' Otherwise, if not connected to BESTCOMS, this is the name of the ECF file without the ECF extension. For example, "Excitation Controller 1".
    ''' If the configuration has no ECF file, the value of ConfigName for File Configuration is the same as for RAM configuration.
    ''' </summary>
    ''' <value>ConfigType configuration</value>
    Property ConfigName(ByVal config As ConfigType) As String

    ReadOnly Property ConfigTable As ConfigTable

    Property Connection As IConnection

    ReadOnly Property HardwareSymbols As HardwareSymbols

    Property IsLegacyFormat As Boolean

    ReadOnly Property ProductInfo As ProductInfo

    ReadOnly Property TableOfTables As TableOfTables

    ReadOnly Property UserDefinitions As UserDefinitions

    ''' <summary>
    ''' Gets/sets how to handle validation. If AllResults is set then validation will return all results
    ''' even if the validation passed the test.
    ''' </summary>
    Property ValidationMode As ValidateMode

    ''' <summary>
    ''' Gets the time the release file was compiled based on 
    ''' the file attribute setting.
    ''' </summary>
    Property ReleaseFileTime As DateTime

    ''' <summary>
    ''' Kept as Int16, so values above 32767 cannot be stored.
    ''' </summary>
    Property TimePerSlice As Int16

    Property DeviceType As String

    ''' <summary>
    ''' Indexed by configuration, so each ConfigType has its own diagram context.
    ''' </summary>
    ReadOnly Property DiagramInfo(ByVal config As ConfigType) As DiagramContext

End Interface
