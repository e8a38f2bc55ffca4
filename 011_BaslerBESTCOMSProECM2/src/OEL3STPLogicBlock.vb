' Wraps one of two OEL_3STP blocks chosen by an OEL_3STPBlocks value. The constructor uses that
' value as an index into the parallel BlockNames and BlockKeys arrays and keeps it in
' selectedBlock. GetActiveSettingsGroup maps the STG_SELECT flag to SG0 or SG1. GetLimitCurve
' reads three limits and two delays for a group through the private getters and joins them into a
' stepped curve.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class OEL3STPLogicBlock : Inherits BaseLogicBlock

#Region "Nested Enums"

#Region "Enums: Sub blocks"

    Public Enum OEL_3STPBlocks
        NA = -1
        OEL_3STP_00 = 0
        OEL_3STP_01 = 1
    End Enum

#End Region

#Region "Enums: SettingsGroup"

    Public Enum SettingsGroup
        SG0 = 0
        SG1 = 1
    End Enum

#End Region

#Region "Enums: Subkeys"

    ''' <summary>
    ''' Each SG1 subkey sits 17 above its SG0 counterpart, for example LOW_LEVEL_LIMIT at 23 and 40,
    ''' and TRIP_DELAY at 39 and 56.
    ''' </summary>
    Public Enum OEL_3STP_SubKeys
        Invalid = 0
        STG_SELECT = 9

        LOW_LEVEL_LIMIT_SG0 = 23
        MEDIUM_LEVEL_LIMIT_SG0 = 24
        HIGH_LEVEL_LIMIT_SG0 = 25
        MEDIUM_LEVEL_DELAY_SG0 = 26
        HIGH_LEVEL_DELAY_SG0 = 27

        XFER_REDUNDANT_DELAY_SG0 = 37
        XFER_MANUAL_DELAY_SG0 = 38
        TRIP_DELAY_SG0 = 39

        LOW_LEVEL_LIMIT_SG1 = 40
        MEDIUM_LEVEL_LIMIT_SG1 = 41
        HIGH_LEVEL_LIMIT_SG1 = 42
        MEDIUM_LEVEL_DELAY_SG1 = 43
        HIGH_LEVEL_DELAY_SG1 = 44

        XFER_REDUNDANT_DELAY_SG1 = 54
        XFER_MANUAL_DELAY_SG1 = 55
        TRIP_DELAY_SG1 = 56
    End Enum

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Starts as NA (-1) and is set by the constructor. Every getter and key lookup indexes
    ''' BlockKeys with it.
    ''' </summary>
    Private selectedBlock As OEL_3STPBlocks = OEL_3STPBlocks.NA

#End Region

#Region "Fields"

    ''' <summary>
    ''' Indexes 0 and 1 match the OEL_3STP_00 and OEL_3STP_01 enum values, so both arrays must keep
    ''' the same order as the enum.
    ''' </summary>
    Private Shared ReadOnly BlockKeys() As String = {"OEL_3STP#00", "OEL_3STP#01"}

    Private Shared ReadOnly BlockNames() As String = {"OEL_3STP#00", "OEL_3STP#01"}

#End Region

#Region "Construction"

    Public Sub New(app As MainLibrary.IApplication,
                   configuration As Utilities.ConfigType,
                   oelpBlock As OEL_3STPBlocks)

        ' Only indexes 0 and 1 exist, so passing NA (-1) throws IndexOutOfRangeException before
        ' the base constructor runs.
        MyBase.New(app, configuration, BlockNames(CInt(oelpBlock)), BlockKeys(CInt(oelpBlock)))
        selectedBlock = oelpBlock
    End Sub

    Public Function GetActiveSettingsGroup() As SettingsGroup

        ' STG_SELECT is read as a Boolean flag: true chooses SG1 and false chooses SG0.
        If CBool(GetValueBool(BlockKeys(CInt(selectedBlock)), _
                              OEL_3STP_SubKeys.STG_SELECT, False)) Then
            Return SettingsGroup.SG1
        Else
            Return SettingsGroup.SG0
        End If
    End Function

    Public Function GetBlockName() As String
        Return BlockNames(CInt(selectedBlock))
    End Function

    ''' <summary>
    ''' Builds six points that step down over time. The high limit holds from 0 to the high delay,
    ''' then the medium limit holds until both delays have passed, then the low limit runs out to
    ''' twice that total. Each drop repeats an X value so the curve falls vertically. With limits 3,
    ''' 2 and 1 and delays 10 (high) and 20 (medium), the points are (0,3), (10,3), (10,2), (30,2),
    ''' (30,1) and (60,1). When IsBlockValid is false the list is empty.
    ''' </summary>
    Public Function GetLimitCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PointF)
        Dim list As List(Of PointF) = New List(Of PointF)()

        If IsBlockValid() Then
            Dim lowLevelLimit As Double = GetLowLevelLimit(settingsGroup)
            Dim mediumLevelLimit As Double = GetMediumLevelLimit(settingsGroup)
            Dim highLevelLimit As Double = GetHighLevelLimit(settingsGroup)
            Dim mediumLevelDelay As Double = GetMediumLevelDelay(settingsGroup)
            Dim highLevelDelay As Double = GetHighLevelDelay(settingsGroup)

            list.Add(New PointF(0.0F, CSng(highLevelLimit)))
            list.Add(New PointF(CSng(highLevelDelay), CSng(highLevelLimit)))
            list.Add(New PointF(CSng(highLevelDelay), CSng(mediumLevelLimit)))
            ' The delay sum is taken in Double and only then narrowed to Single for PointF.
            list.Add(New PointF(CSng(highLevelDelay + mediumLevelDelay), CSng(mediumLevelLimit)))
            list.Add(New PointF(CSng(highLevelDelay + mediumLevelDelay), CSng(lowLevelLimit)))
            list.Add(New PointF(2.0F * CSng(highLevelDelay + mediumLevelDelay), CSng(lowLevelLimit)))
        End If
        Return list
    End Function

    ''' <summary>
    ''' Adds a parameterless overload that forwards the selected block key to the inherited
    ''' IsAssigned.
    ''' </summary>
    Public Overloads Function IsAssigned() As Boolean
        Return IsAssigned(BlockKeys(CInt(selectedBlock)))
    End Function

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Any group other than SG0 reads the SG1 subkey, and the same choice holds for the other four
    ''' getters.
    ''' </summary>
    Private Function GetLowLevelLimit(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0

        If settingsGroup = SettingsGroup.SG0 Then
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.LOW_LEVEL_LIMIT_SG0, False))
        Else
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.LOW_LEVEL_LIMIT_SG1, False))
        End If
        Return value
    End Function

    Private Function GetMediumLevelLimit(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0

        If settingsGroup = SettingsGroup.SG0 Then
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.MEDIUM_LEVEL_LIMIT_SG0, False))
        Else
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.MEDIUM_LEVEL_LIMIT_SG1, False))
        End If
        Return value
    End Function

    Private Function GetHighLevelLimit(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0

        If settingsGroup = SettingsGroup.SG0 Then
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.HIGH_LEVEL_LIMIT_SG0, False))
        Else
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.HIGH_LEVEL_LIMIT_SG1, False))
        End If
        Return value
    End Function

    Private Function GetMediumLevelDelay(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0

        If settingsGroup = SettingsGroup.SG0 Then
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.MEDIUM_LEVEL_DELAY_SG0, False))
        Else
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.MEDIUM_LEVEL_DELAY_SG1, False))
        End If

        Return value

    End Function

    Private Function GetHighLevelDelay(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0
        If settingsGroup = SettingsGroup.SG0 Then
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.HIGH_LEVEL_DELAY_SG0, False))
        Else
            value = CDbl(GetValue(BlockKeys(CInt(selectedBlock)), OEL_3STP_SubKeys.HIGH_LEVEL_DELAY_SG1, False))
        End If
        Return value
    End Function

#End Region

End Class
