Option Strict On
Option Explicit On


Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' Describes an Excitation Controller that will be used in the Load, Save and ReportEngine
''' dialog boxes and the functionality that BESTCOMS requires from it.
''' </summary>
Public Interface IDevice
    Inherits IDisposable

    ''' <summary>
    ''' Gets and sets the file name used for save, open, print and save as dialog boxes.
    ''' </summary>
    ''' <value>String 1 to 50 legal filename characters</value>
    Property Filename As String

    ''' <summary>
    ''' Gets or sets configuration names for BESTCOMSPro connected to this device.
    ''' If the device is connected to BESTCOMSPro, this is the name of the configuration in BESTCOMSPro.
    ''' Otherwise, if not connected to BESTCOMSPro, this is the name of the ECF file without the ECF extension. For example, "Excitation Controller 1".
    ''' If the configuration has no ECF file, the value of ConfigName for File Configuration is the same as for RAM configuration.
    ''' </summary>
    ''' <value>ConfigType configuration</value>
    Property ConfigName(ByVal config As ConfigType) As String

    ''' <summary>
    ''' Gets or sets the open connection that this device is using.
    ''' </summary>
    ''' <value>IConnection interface object</value>
    Property Connection As Basler.BESTCOMSPro.Communications.IConnection

    ''' <summary>
    ''' Gets a value indiciating whether or not this device is a legacy device
    ''' </summary>
    ''' <value>True or False</value>
    ReadOnly Property IsLegacyDevice As Boolean

    ''' <summary>
    ''' Gets the user-defined conditional expressions
    ''' </summary>
    ''' <value>Collection of definitions available</value>
    ReadOnly Property UserDefinitions As IUserDefinitionCollection

    ''' <summary>
    ''' Gets the product information read from the device or the file.
    ''' </summary>
    ReadOnly Property ProductInfo As ProductInfo

    ''' <summary>
    ''' Gets the blocks of the device.
    ''' </summary>
    ReadOnly Property BlockList As IBlockCollection

    ''' <summary>
    ''' Gets the comment blocks of a configuration.
    ''' </summary>
    ReadOnly Property CommentBlockList(ByVal config As ConfigType) As ICommentBlockCollection

    ''' <summary>
    ''' Gets the table of tables of the device.
    ''' </summary>
    ReadOnly Property TablesList As ITableofTablesCollection

    ''' <summary>
    ''' Gets block info by name.
    ''' </summary>
    ''' <param name="blockName">Valid block name</param>
    ''' <returns>Block reference, else Nothing if not found</returns>
    Function GetBlock(blockName As String) As IBlock

    ''' <summary>
    ''' Gets block info by number.
    ''' </summary>
    ''' <param name="blockNumber">Valid block number</param>
    ''' <returns>Block reference, else Nothing if not found</returns>
    Function GetBlock(blockNumber As Integer) As IBlock

    ''' <summary>
    ''' Gets a report of all info related to all configurations.
    ''' </summary>
    ''' <returns>Single string with report information.</returns>
    Function GetDetailReport() As String

    ''' <summary>
    ''' Gets the task that loads the device tables.
    ''' </summary>
    ''' <param name="owner">Owning control</param>
    ''' <returns>Load tables task</returns>
    Function GetLoadTablesTask(owner As ContainerControl) As ILoadTablesTask

    ''' <summary>
    ''' Gets an object interface to the IO port
    ''' </summary>
    ''' <param name="blockNumber">Number of block</param>
    ''' <param name="portNumber">Number of port</param>
    ''' <param name="portType">Type of port</param>
    ''' <returns>IO port based on type or nothing if not found</returns>
    Function GetPort(blockNumber As Integer, portNumber As Integer, portType As PortType) As IBlockIO

    ''' <summary>
    ''' Returns a report that is used to populate the Errors tab in BESTCOMSPro.
    ''' </summary>
    Function GetValidationReport() As String

    ''' <summary>
    ''' Loads a config file into the current configuration of the device. Does not write to the controller.
    ''' </summary>
    ''' <param name="fileNameAndPath">Path and file name of the config file to read.</param>
    Sub LoadConfigFile(fileNameAndPath As String)

    ''' <summary>
    ''' Saves the current configuration to the name and path provided.
    ''' </summary>
    ''' <param name="fileNameAndPath">If blank, saves to the existing path and file name. Setting Filename will pick up the name or path.</param>
    Sub SaveConfigFile(fileNameAndPath As String)
End Interface
