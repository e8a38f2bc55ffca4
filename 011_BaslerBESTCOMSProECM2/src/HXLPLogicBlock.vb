' Wraps the HXL_P logic block selected by an HXL_PBlocks value. The constructor uses that value as
' an index into the parallel BlockNames and BlockKeys arrays and keeps it in selectedBlock, which
' every later read uses to pick the key. GetActiveSettingsGroup turns the STG_SELECT setting into
' SG0 or SG1. That result can be passed to GetLimitCurve, which reads four settings of the chosen
' group and builds the curve points from them.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class HXLPLogicBlock : Inherits BaseLogicBlock

    Public Enum SettingsGroup
        SG0 = 0
        SG1 = 1
    End Enum

#Region "Enums: Subkeys, Sub Blocks, & Logic Blocks"

    Public Enum HXL_PBlocks
        NA = -1
        HXL_P = 0
    End Enum

    ''' <summary>
    ''' Starts as NA (-1) and is replaced in the constructor. Every key lookup indexes BlockKeys
    ''' with it, so it must hold a valid index.
    ''' </summary>
    Private selectedBlock As HXL_PBlocks = HXL_PBlocks.NA

    ''' <summary>
    ''' Integer subkeys passed to GetValue. Each SG1 setting sits 22 above its SG0 counterpart, for
    ''' example T3 at 30 and 52, and V_H1 at 20 and 42.
    ''' </summary>
    Public Enum HXLP_SubKeys
        Invalid = 0
        STG_SELECT = 9
        V_H1_SG0 = 20
        V_H2_SG0 = 21

        T3_SG0 = 30
        T4_SG0 = 31

        V_H1_SG1 = 42
        V_H2_SG1 = 43

        T3_SG1 = 52
        T4_SG1 = 53
    End Enum
#End Region

#Region "Fields"

    Private Shared ReadOnly BlockKeys() As String = {"HXL_P"}

    Private Shared ReadOnly BlockNames() As String =
        {"HXL_P"}
#End Region

#Region "Construction"

    Public Sub New(app As MainLibrary.IApplication,
                   configuration As Utilities.ConfigType,
                   hxlpBlock As HXL_PBlocks)

        ' Both arrays hold a single entry at index 0, so HXL_P is the only usable choice. Passing
        ' NA makes BlockNames(-1) throw IndexOutOfRangeException before the base constructor runs.
        MyBase.New(app, configuration, BlockNames(CInt(hxlpBlock)), BlockKeys(CInt(hxlpBlock)))

        selectedBlock = hxlpBlock

    End Sub

#End Region

#Region "Public Methods"

    Public Function GetActiveSettingsGroup() As SettingsGroup

        ' STG_SELECT is read as a Boolean flag: true chooses SG1 and false chooses SG0.
        If CBool(GetValueBool(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.STG_SELECT, False)) Then
            Return SettingsGroup.SG1
        Else
            Return SettingsGroup.SG0
        End If

    End Function

    Public Function GetBlockName() As String
        Return BlockNames(CInt(selectedBlock))
    End Function

    ''' <summary>
    ''' Returns an empty list when the block is not valid. Otherwise it returns four points in
    ''' ascending X, provided t4 is less than t3.
    ''' </summary>
    Public Function GetLimitCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PointF)

        Dim list As List(Of PointF) = New List(Of PointF)()

        If IsBlockValid() Then

            Dim t3 As Single
            Dim t4 As Single
            Dim h1 As Single
            Dim h2 As Single

            ' A settingsGroup value outside SG0 and SG1 matches neither case, so all four values
            ' stay 0 and the list holds four points at (0,0).
            Select Case settingsGroup

                Case SettingsGroup.SG0
                    t3 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.T3_SG0, False))
                    t4 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.T4_SG0, False))
                    h1 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.V_H1_SG0, False))
                    h2 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.V_H2_SG0, False))

                Case SettingsGroup.SG1
                    t3 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.T3_SG1, False))
                    t4 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.T4_SG1, False))
                    h1 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.V_H1_SG1, False))
                    h2 = CSng(GetValue(BlockKeys(CInt(selectedBlock)), HXLP_SubKeys.V_H2_SG1, False))
            End Select

            ' With t4=10, h2=1.2, t3=40 and h1=1.05 the points are (5,1.2), (10,1.2),
            ' (40,1.05) and (80,1.05). The halved and doubled X values extend each level to
            ' the left and to the right.
            list.Add(New PointF(t4 / 2.0F, h2))
            list.Add(New PointF(t4, h2))
            list.Add(New PointF(t3, h1))
            list.Add(New PointF(t3 * 2.0F, h1))

        End If

        Return list

    End Function

    Public Overloads Function IsAssigned() As Boolean
        ' Adds a parameterless overload that forwards the selected block key to the inherited
        ' IsAssigned.
        Return IsAssigned(BlockKeys(CInt(selectedBlock)))
    End Function

#End Region

End Class
