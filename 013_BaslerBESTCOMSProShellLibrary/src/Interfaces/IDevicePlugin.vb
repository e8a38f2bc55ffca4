#Region " Imports "

Imports ccTool = Basler.BESTCOMSPro.ccTool
Imports Shell = Basler.BESTCOMSPro.ccTool.Shell

#End Region

Namespace Interfaces

#Region " IDevicePlugin Interface Declaration "

    ''' <summary>
    ''' Adds device claiming to the base contract. The shell can ask through either IsSelectedPlugin
    ''' overload: one takes a live connection, the other takes only its parameters and the current
    ''' ccTool. Both decide by the device type. IsDefaultPlugin only matters when no other plugin
    ''' claimed the device.
    ''' </summary>
    Public Interface IDevicePlugin
        Inherits Interfaces.IBaseDevicePlugin

#Region " Properties "

        ''' <summary>
        ''' This is used if no other plugin claimed the device so the
        ''' plugin can it for itself if it wants
        ''' </summary>
        ReadOnly Property IsDefaultPlugin() As Boolean

#End Region

#Region " Function Declarations "

        ''' <summary>
        ''' This method checks the device type of the connection to determine if
        ''' this plugin is appropriate for the device type specified in the 
        ''' connection parameters.
        ''' </summary>
        ''' <param name="connection">The connection to evaluate.</param>
        ''' <returns>True if this plugin is appropriate.</returns>
        Function IsSelectedPlugin(ByVal connection As Communications.IConnection) As Boolean

        ''' <summary>
        ''' This method checks the device type of the connection parameters to determine 
        ''' if this plugin is appropriate for the device type specified in the 
        ''' connection parameters.
        ''' </summary>
        ''' <param name="ccTool">The current ccTool instance.</param>
        ''' <param name="connectionParms">The connection to evaluate.</param>
        ''' <returns>True if this plugin is appropriate.</returns>
        Function IsSelectedPlugin(ByVal ccTool As Shell.IccTool,
                                  ByVal connectionParms As Communications.IConnectionParms) As Boolean

#End Region

    End Interface

#End Region

End Namespace
