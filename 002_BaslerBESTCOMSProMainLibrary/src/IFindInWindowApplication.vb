Imports Basler.BESTCOMSPro.Utilities
''' <summary>   The IFindInWindowApp interface is implemented by any appims (apps) which
'''             wishes to support the "Find In Window" IDE data window functionality. 
'''             The IDE queries ICustomViews descendants for this interface when a new
'''             BaseView-DerivedWindow is executed by the IDE. 
''' </summary>
Public Interface IFindInWindowApp

#Region " Public Enums/Structures"

    ''' <summary>   
    ''' Allows the IDE to query the current window type for compatibility with the
    ''' active framework window. 
    ''' </summary> 
    Enum AvailableWindows
        ''' <summary>
        ''' Values are explicit and do not follow declaration order: 0 is the config view, 1–3
        ''' diagram File/Flash/RAM, 4–6 execution File/Flash/RAM, 7 mainline. Renumbering changes
        ''' the integers callers receive.
        ''' </summary>
        Diagram_RAM = 3
        Diagram_Flash = 2
        Diagram_File = 1
        Mainline_Execution_View = 7
        Execution_RAM = 6
        Execution_Flash = 5
        Execution_File = 4
        Application_Config_View = 0
        ' ScreenLibrary (014) names.
        AppConfigView = Application_Config_View
        Files = Diagram_File
        Flash = Diagram_Flash
        Ram = Diagram_RAM
        ExecutionFile = Execution_File
        ExecutionFlash = Execution_Flash
        ExecutionRAM = Execution_RAM
        MainlineExecution = Mainline_Execution_View
    End Enum

    ''' <summary>   
    ''' Enumeration which indicates types of search supported by the DXDiagram window
    ''' types. The FindType allows the user of the FindInWindow feature to specify
    ''' whether the name provided to them by the FindDialogBox control actually 
    ''' specifies a Block, Input or Output. 
    ''' </summary> 
    Enum FindType
        ''' <summary>
        ''' Implicit values 0–2 follow declaration order, so Block is the default.
        ''' </summary>
        Block
        Input
        Output
        ' ScreenLibrary (014) names; Unknown is no object.
        BlockInput = Input
        BlockOutput = Output
        Unknown = -1
    End Enum

    ''' <summary>   Aggregate class which contains FindDialog information. </summary> 
    Structure FindInfo
        ''' <summary>
        ''' FindInfo is a value type, so FindDialog hands back a copy. A default instance has
        ''' Nothing strings, PortNumber 0, FindCanceled False and FindObjectType Block.
        ''' </summary>
        Public Property BlockName As String
        Public Property PortNumber As Integer
        Public Property PortType As PortType
        Public Property FindCanceled As Boolean
        Public Property ControllerNameAndType As String
        Public Property FindObjectType As FindType
    End Structure

#End Region

#Region " Public Methods "

    ''' <summary>   
    ''' Showplex dialog box which allows the user to specify a block name or name +
    ''' port type/number of the item to find. 
    ''' </summary> 
    ''' <param name="selectedWindow"> The window (actually the diagram type/time etc) 
    ''' which the user wants to search. </param> 
    ''' <returns>  </returns> 
    Function FindDialog(ByVal selectedWindow As AvailableWindows) As FindInfo

    ''' <summary>   
    ''' Sends this object a FindInfoObject with the block, port, etc which the user
    ''' wants to find. 
    ''' </summary> 
    ''' <param name="info"> The FindInfo object bundling the search parameters. </param>
    Sub FindInWindow(ByVal info As FindInfo)

#End Region

End Interface
