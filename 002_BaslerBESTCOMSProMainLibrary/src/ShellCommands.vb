''' <summary>
''' NotInheritable with a private constructor, so the class exists only to hold the Command
''' enum.
''' </summary>
Public NotInheritable Class ShellCommands
#Region "Public Enums"

    ''' <summary>
    ''' Members have no explicit values, so they are numbered from 0 in declaration order.
    ''' Initialize is 0, Connect is 2 and OpenStandAloneMemoryView is 53. Inserting, removing or
    ''' reordering a member renumbers every member after it, which changes any integer form of a
    ''' command that was stored or exchanged. Add new commands at the end.
    ''' </summary>
    Public Enum Command
        ''' <summary>
        '''     Setup the user interface.
        ''' </summary>
        Initialize
        ''' <summary>
        '''     Display the UI
        ''' </summary>
        EndInitializing
        ''' <summary>
        '''     Create a connection to the relay.
        ''' </summary>
        Connect
        ''' <summary>
        '''     Create a bridge connection to the relay.
        ''' </summary>
        BridgeConnect
        ''' <summary>
        '''     Adds a block to the user interface.
        ''' </summary>
        AddBlock
        ''' <summary>
        '''     Removes a block from the user interface.
        ''' </summary>
        RemoveBlock
        ''' <summary>
        '''     Configures some blocks for the merging of sub-plugins.
        ''' </summary>
        ConfigureBlock
        ''' <summary>
        '''     Shows the EngineerUnitsDialog
        ''' </summary>
        DisplayEngineerUnitsDialog
        ''' <summary>
        '''     Saves the currently open file.
        ''' </summary>
        SaveFile
        ''' <summary>
        '''     Saves the currently opne file, prompting for save filename.
        ''' </summary>
        SaveFileAs
        ''' <summary>
        '''     Closes the current plugin.
        ''' </summary>
        ClosePlugin
        ''' <summary>
        '''     Reloads the current plugin.
        ''' </summary>
        ReloadPlugin
        ''' <summary>
        '''     Refreshes the current view of the plugin.
        ''' </summary>
        RefreshPlugin
        ''' <summary>
        '''     Copies the active data from the targeted file to the RAM of the targeted device.
        ''' </summary>
        CopyFileToRam
        ''' <summary>
        '''     Copies the active data from the targeted device's RAM to a file.
        ''' </summary>
        CopyRamToFile
        ''' <summary>
        '''     Writes the active values and definitions from the targeted device's RAM to Flash Memory.
        ''' </summary>
        CopyRamToFlash
        ''' <summary>
        '''     Copies definitions and values from the targeted device's Flash Memory to RAM.
        ''' </summary>
        CopyFlashToRam
        ''' <summary>
        '''     Copies definitions and values from the targeted device's Flash Memory to the targeted file.
        ''' </summary>
        CopyFlashToFile
        ''' <summary>
        '''     Loads the file into the targeted device's RAM, without removing any hidden logic.
        ''' </summary>
        LoadFileToRam
        ''' <summary>
        '''     Opens the User Defined Blocks and Labels dialog for the active file/connection configuration.
        ''' </summary>
        EditUserDefinitions
        ''' <summary>
        '''     Exports the User Defined Blocks and User Defined Labels for the active file/connection configuration in 
        '''     text format.
        ''' </summary>
        ExportUserDefinitions
        ''' <summary>
        '''     Imports User Defined Blocks and User Defined Labels from text format.
        ''' </summary>
        ImportUserDefinitions
        ''' <summary>
        '''     Exports User Supplied Descriptions from the targeted device in text format.
        ''' </summary>
        ExportUserDescriptions
        ''' <summary>
        '''     Imports User Supplied Descriptions from text format into the targeted device.
        ''' </summary>
        ImportUserDescriptions
        ''' <summary>
        '''     Opens the Stand-Alone Memory View dialog for the targeted device's RAM or Flash Memory in text or binary 
        '''     format.
        ''' </summary>
        ExportMemory
        ''' <summary>
        '''     Copies the currently open Stand-Alone Memory View data object file.
        ''' </summary>
        CopyMemoryToFile
        ''' <summary>
        '''     Opens a targeted memory object file in the Stand-Alone Memory View.
        ''' </summary>
        ImportMemoryFromFile
        ''' <summary>
        '''     Set the initials on the targeted file.
        ''' </summary>
        SetInitials
        ''' <summary>
        '''     Set the relay's RAM name. Can be seen on the front panel display.
        ''' </summary>
        SetRamName
        ''' <summary>
        '''     Set the security level of the targeted device.
        ''' </summary>
        SetSecurityLevel
        ''' <summary>
        '''     Purchase additional blocks for the active file/connection configuration.
        ''' </summary>
        PurchaseBlock
        ''' <summary>
        '''     Sends Hot Keys to the connection
        ''' </summary>
        SetState
        ''' <summary>
        '''     Saves the current state of the plug-in
        ''' </summary>
        SaveCurrentState
        ''' <summary>
        '''     Imports a file and associates it with the current data view.
        ''' </summary>
        AssociateFile
        ''' <summary>
        '''     Exports the default file, or previous file if one does not exist, and displays Data Compare
        ''' </summary>
        ExportConfigurationDifferences
        ''' <summary>
        '''     Save the current Input Assignments to a text file.
        ''' </summary>
        SaveInputAssignments
        ''' <summary>
        '''     Open the Read Input Assigments page when file is open in Diagram Builder.
        ''' </summary>
        ImportInputAssignments
        ''' <summary>
        '''     Open the Read Input Assigments page when no file is open
        ''' </summary>
        ImportNewInputAssignments
        ''' <summary>
        '''     Send Print information to the controller.
        ''' </summary>
        Print
        ''' <summary>
        '''     Open  the PrintPreview Dialog
        ''' </summary>
        PrintPreview
        ''' <summary>
        '''     Set the Default printer for info view pages
        ''' </summary>
        PageSetup
        ''' <summary>
        '''     Send Printer commands to the Print System.
        ''' </summary>
        PrintController
        ''' <summary>
        '''     Open an NerbiOutQueueView relevant to the plug-in you are calling in
        ''' </summary>
        ViewAlarms
        ''' <summary>
        '''     Opens the NerbiOutQueueView targeted to existing Attentions that have occured on the current settings file's device.
        ''' </summary>
        ViewAttentions
        ''' <summary>
        '''     Open the Setting File Differences dialog
        ''' </summary>
        ShowConfigDifferences
        ''' <summary>
        '''     Show the frmToolHelp form
        ''' </summary>
        LaunchToolHelp

        ''' <summary>
        '''     Launch the BESTUpload Wizard
        ''' </summary>
        UploadFirmware


        ''' <summary>
        '''     Compact targeted device: defrags memory block  images, removes orphaned blocks
        ''' </summary>
        CompactRAM

        ''' <summary>
        '''     Open the Block Help page for the currently selected block
        ''' </summary>
        BlockHelp
        ''' <summary>
        '''     Restore the view state of a plug-in
        ''' </summary>
        RestoreViewStates
        ''' <summary>
        '''     Attempts to fix a corrupted diagram
        ''' </summary>
        DebugCorruptedDiagram

        ''' <summary>
        '''     Shows the Find dialog
        ''' </summary>
        ShowFindDialog

        ''' <summary>
        '''     Shows the Debug Menu
        ''' </summary>
        ShowDebugMenu

        ''' <summary>
        '''     Open Stand-Alone Memory View in default state (empty)
        ''' </summary>
        OpenStandAloneMemoryView
        ''' <summary>
        '''     The main shell window was restored from minimized.
        ''' </summary>
        MainShellRestored
        ''' <summary>
        '''     Show the messages window.
        ''' </summary>
        ShowMessagesWindow
        ''' <summary>
        '''     Drop the device connection and connect again.
        ''' </summary>
        ResetDeviceConnection
        ''' <summary>
        '''     Disconnect from the device.
        ''' </summary>
        CmdDisconnect
        ' Other names the shell, the screens and the device domains use for the commands above.
        DebugMenu = ShowDebugMenu
        InitApplication = Initialize
        PurchaseBlocks = PurchaseBlock
        ConfigureBlocks = ConfigureBlock
        ShowDifferences = ShowConfigDifferences
        ShowConfigurationDifferences = ShowConfigDifferences
        MemoryView = OpenStandAloneMemoryView
        SPARView = OpenStandAloneMemoryView
        UpdateFirmware = UploadFirmware
        CustomizeView = EditUserDefinitions
        DefineUserSettingNames = EditUserDefinitions
        FlashToSettings = CopyRamToFlash
        Help = LaunchToolHelp
        ViewHelp = LaunchToolHelp
        ecmPrintPreview = PrintPreview

    End Enum

#End Region

    ' Disallow construction of this class
    Private Sub New()
    End Sub

End Class
