' Redirects assignment updates to the matching port of the block named "8730 Data Log" in this
' block's configuration type.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

Public Class DataLoggerBlock
	Inherits DXBlock

	Private ReadOnly _log As Logger = Logger.GetLogger("ECM2.DataLoggerBlock")

	Sub New(app As IApplication, config As ConfigType)
		MyBase.New(app, config)
	End Sub

	Public Overrides Sub UpdateAssignment(asgnTarget As Assignment, asgnNew As Assignment, Optional sender As Object = Nothing)
		' When the lookup yields Nothing or that block has no such port, no assignment is updated.
		Dim block As IBlock = App.BlockList(ConfigurationType)("8730 Data Log")

		If block IsNot Nothing Then
			Dim port As IBlockIO = block.GetPort(asgnTarget.PortNumber, asgnTarget.PortType)

			If port IsNot Nothing Then
				port.UpdateAssignment(asgnNew, ConfigurationType, True, True)
			End If
		End If
	End Sub
End Class
