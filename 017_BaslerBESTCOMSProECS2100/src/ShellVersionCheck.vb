Imports System
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces

Public NotInheritable Class ShellVersionCheck
	Implements IVersionCheck

#Region "Properties"

	''' <summary>
	''' Gets the name of the plugin assembly
	''' </summary>
	Public ReadOnly Property Name() As String Implements IVersionCheck.Name
		Get
			' This matches Startup.Name, so both identify the same plugin.
			Return "ECS-2100"
		End Get
	End Property

	''' <summary>
	''' Indicates which version of the plugin controller are compatible with the plugin shell
	''' </summary>
	Public ReadOnly Property ShellCCVersion() As Integer Implements ShellLibrary.Interfaces.IVersionCheck.ShellCCVersion
		Get
			' Compatibility level reported to the shell for the plugin controller.
			Return 1
		End Get
	End Property

#End Region

End Class
