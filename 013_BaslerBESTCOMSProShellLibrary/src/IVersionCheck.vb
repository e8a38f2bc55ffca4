Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Basler

Namespace Interfaces

''' <summary>
''' External plugins are a simple class that simply overrides the functions
''' 
''' It is used to "plug in" a version checker to the DLL so that the tool will operate
''' against a version required by that version check.  Plugging in a version check
''' determine which DLLs will be loaded and potential flash file if flashing functionality
''' is supported
''' </summary>
Public Interface IVersionCheck

#Region "Properties"

    ''' <summary>
    ''' Gets the plugin tool name.
    ''' </summary>
    ReadOnly Property Name() As String

    ''' <summary>
    ''' This property is used to predict an expected version of BESTCOMS for the "ShowAboutBox" during
    ''' development. Once initiallized, the BESTCOMS version is used in the AboutBox.
    ''' </summary>
    ReadOnly Property ShellCCVersion() As Integer

#End Region

End Interface

End Namespace
