' Looks up which port feeds a "GENSIM" input in a given configuration. GetPortAssignment fetches
' the block I/O for the sub key and returns its assignment. It returns Nothing when no I/O is
' found or the port type is OPEN. Speed is another name for TM_Input (1).
Imports Basler.BESTCOMSPro.UTILITIES
Imports Basler.BESTCOMSPro.MAINLIBRARY

Public Class GenSimLogicBlock
    Inherits BaseLogicBlock

#Region "Constants"
    Private Const KEY As String = "GENSIM"
#End Region

#Region "Enums"
    Public Enum GENSIM_SubKeys As Integer
        TM_Input = 1
        EFD_Input = 2
        ' The engine's speed (mechanical) input as the simulation panel names it.
        Speed = TM_Input
    End Enum
#End Region

#Region "Constructors"

    Public Sub New(ByVal app As MAINLIBRARY.IApplication, ByVal configuration As CONFIGTYPE)
        MyBase.New(app, configuration, KEY)
    End Sub

#End Region

#Region "Set & Get Methods"

    Public Function GetPortAssignment(ByVal subKey As GENSIM_SubKeys, ByVal config As CONFIGTYPE) As ccTool.App.Assignment
        Dim retVal As ccTool.App.Assignment
        Dim fields As ccTool.App.IBlockIO = GetBlockIO(KEY, subKey, config)

        If (fields IsNot Nothing) Then
            ' An OPEN port is treated the same as having no assignment.
            If (fields.Type = PORTTYPE.OPEN) Then
                retVal = Nothing
            Else
                retVal = fields.get_Assignment(config)
            End If
        Else
            retVal = Nothing
        End If

        Return retVal
    End Function

#End Region

End Class
