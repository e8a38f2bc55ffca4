Namespace Interfaces
''' <summary>
''' Unknown is the first member, so it is the value of an unset field.
''' </summary>
Public Enum PluginState
    'PluginState is used to enable sharing of devices with multiple Plugins
    Unknown

    ''' Plugin is initializing the device connection, end of initialization will set to
    ''' ..Complete State
    Initializing

    ''' Plugin is fully initialized and is ready for user
    Valid

    ''' Windows is closing
    Closing
End Enum
End Namespace
