''' <summary>
''' Schema Element Name - OELPLogicBlock.  Implement processing results of the Schema Element.
''' </summary>
''' <remarks></remarks>
Public Class OELPLogicBlock
    Inherits MainLibrary.BaseLogicBlock
#Region "Externally Accessible constants"

    ''' <summary>
    ''' Enumeration for each OELP schema element
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum OELPBlocks As Integer
        ''' <summary>The Integer value is -1, and the text used in the program is "Not Valid"</summary>
        NA = -1
        ''' <summary>The Integer value is 0, and the text used in the program is "OELP#00"</summary>
        OELP_00 = 0
        ''' <summary>The Integer value is 1, and the text used in the program is "OELP#01"</summary>
        OELP_01 = 1
    End Enum

    Public Enum SettingsGroup As Integer
        SG0 = 0 'Settings Group 0
        SG1 = 1 'Settings Group 1
    End Enum

    ''' <summary>
    ''' The sub-key numbers written as bare literals below (7, 28 to 33 and 43 to 48) are these same
    ''' values, so any change here must also be made at each literal.
    ''' </summary>
    Public Enum OELP_SubKeys
        Invalid = 0
        STG_SELECT = 7
        ' Settings Group 0 subkeys
        XFER_REDUNDANT_DELAY_SG0 = 28
        XFER_MANUAL_DELAY_SG0 = 29
        TRIP_DELAY_SG0 = 30
        A_CONSTANT_SG0 = 31
        B_CONSTANT_SG0 = 32
        C_CONSTANT_SG0 = 33
        ' Settings Group 1 subkeys
        XFER_REDUNDANT_DELAY_SG1 = 43
        XFER_MANUAL_DELAY_SG1 = 44
        TRIP_DELAY_SG1 = 45
        A_CONSTANT_SG1 = 46
        B_CONSTANT_SG1 = 47
        C_CONSTANT_SG1 = 48
    End Enum

#End Region

#Region "Class properties and variables"
    Private selectedBlock As OELPBlocks = OELPBlocks.NA

    ''' <summary>
    ''' Both arrays are indexed by the OELPBlocks value, so their order must follow the enum: index
    ''' 0 is OELP_00 and index 1 is OELP_01.
    ''' </summary>
    Private Shared ReadOnly BlockKeys() As String = {"OELP#00", "OELP#01"}
    Private Shared ReadOnly BlockNames() As String = {"OELP#00", "OELP#01"}

    ''' <summary>
    ''' Dictionary containing the initial state of the block.
    ''' </summary>
    ''' <remarks>Key is ConfigType</remarks>
    Private dictBlockState As New Dictionary(Of Utilities.ConfigType, BlockState)

#Region "Block State Value List"
    ''' <summary>
    ''' Track block values.  Use to compare the current value with a set value.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Private Class BlockState

#Region "Properties"
        'Establish configuration of block values to be tracked.  Add/Remove/Modify setting types as needed.
        'Create as many settings as necessary.  Access via .NameofSetting (Intellisense will pick it up)
        Public Property ConfigurationType As Utilities.ConfigType
        '3 curve setpoints: A, B, C [our curve constants]
        Public Property CurveConstantA_SG0 As Double
        Public Property CurveConstantB_SG0 As Double
        Public Property CurveConstantC_SG0 As Double
        'Transfer delay times
        Public Property TransferToRedundantDelay_SG0 As Double
        Public Property TransferToManualDelay_SG0 As Double
        'Trip delay time will have minimum time based on transfer times
        Public Property TripDelay_SG0 As Double

        '3 curve setpoints: A, B, C [our curve constants]
        Public Property CurveConstantA_SG1 As Double
        Public Property CurveConstantB_SG1 As Double
        Public Property CurveConstantC_SG1 As Double
        'Transfer delay times
        Public Property TransferToRedundantDelay_SG1 As Double
        Public Property TransferToManualDelay_SG1 As Double
        'Trip delay time will have minimum time based on transfer times
        Public Property TripDelay_SG1 As Double

#End Region

    End Class
#End Region
#End Region

#Region "Class Constructor"

    ''' <summary>
    ''' OELPLogicBlock Constructor
    ''' </summary>
    ''' <param name="app">Reference to the application instance (MDIChildForm)</param>
    ''' <param name="configuration">Reference to the Configuration</param>
    ''' <param name="oelpBlock">Block number 0 - 1</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal app As MainLibrary.IApplication, ByVal configuration As Utilities.ConfigType, ByVal oelpBlock As OELPBlocks)
        ' Only OELP_00 or OELP_01 may be passed here, because NA (-1) falls outside both arrays
        ' and throws before the base constructor runs.
        MyBase.New(app, configuration, BlockNames(oelpBlock), BlockKeys(oelpBlock))
        selectedBlock = oelpBlock
    End Sub

#End Region

#Region "Methods"
    Public Function GetActiveSettingsGroup() As SettingsGroup
        ' Sub-key 7 is STG_SELECT. True selects group 1, and false selects group 0.
        If CBool(MyBase.GetValueBool(BlockKeys(selectedBlock), OELP_SubKeys.STG_SELECT, False)) Then
            Return SettingsGroup.SG1 ' Active group is Settings Group 1
        End If
        Return SettingsGroup.SG0 ' Active group is Settings Group 0
    End Function


    Public Function GetBlockName() As String
        Return BlockNames(selectedBlock)
    End Function

    ''' <summary>
    ''' Provides the base OELP protection curve 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>This is the default OELP curve that will be shifted, when checking longer delay conditions.</remarks>
    Public Function GetLimitCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PointF)
        ' When the block is not valid this list stays empty, so callers get no points rather than
        ' an error.
        Dim limitCurve As New List(Of PointF)()

        If (IsBlockValid()) Then
            ' Curve Constants
            Dim a As Double = GetCurveConstantA(settingsGroup)
            Dim b As Double = GetCurveConstantB(settingsGroup)
            Dim c As Double = GetCurveConstantC(settingsGroup)

            ' The base curve is a / (pu^b - c) for pu from 1 to 10. For example, with a=10, b=2
            ' and c=1, pu 2 gives 10/(4-1)=3.33, while pu 1 gives a divisor of 0 and is skipped.
            For pu As Double = 1 To 10 Step 0.05
                Dim divisor As Double = (pu ^ b) - c
                ' IF the divisor is zero or less, that would mean we want an infinitely/negatively long dealy. For display purposes, ignore that point.
                If (divisor > 0) Then
                    ' PointF holds Single values, so both pu and time are narrowed from Double
                    ' here.
                    limitCurve.Add(New PointF(CSng(pu), CSng(a / divisor)))
                End If
            Next

        End If

        Return limitCurve
    End Function

    Public Function GetTransferToManualCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PointF)
        Dim xferToManualCurve As New List(Of PointF)()

        If (IsBlockValid()) Then
            ' The manual offset is the manual delay plus the redundant delay, so this curve sits
            ' above the redundant curve by exactly the manual delay.
            Dim timeShift As Double = 0
            If (settingsGroup = SettingsGroup.SG0) Then
                timeShift = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_MANUAL_DELAY_SG0, False))
                timeShift += CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG0, False))
            Else
                timeShift = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_MANUAL_DELAY_SG1, False))
                timeShift += CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG1, False))
            End If

            ' Each point keeps its pu and is moved up by one fixed offset. Points dropped from the
            ' base curve are missing here too.
            For Each pt As PointF In GetLimitCurve(settingsGroup)
                xferToManualCurve.Add(New PointF() With {.X = pt.X, .Y = CSng(pt.Y + timeShift)})
            Next
        End If

        Return xferToManualCurve
    End Function

    Public Function GetTransferToRedundantCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PointF)
        Dim xferToRedundantCurve As New List(Of PointF)()

        If (IsBlockValid()) Then
            Dim timeShift As Double = 0
            If (settingsGroup = SettingsGroup.SG0) Then
                ' The redundant offset is only the redundant delay, which makes it the lowest of
                ' the shifted curves.
                timeShift = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG0, False))
            Else
                timeShift = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG1, False))
            End If

            For Each pt As PointF In GetLimitCurve(settingsGroup)
                xferToRedundantCurve.Add(New PointF() With {.X = pt.X, .Y = CSng(pt.Y + timeShift)})
            Next
        End If

        Return xferToRedundantCurve
    End Function


    Public Function GetTripCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PointF)
        Dim tripCurve As New List(Of PointF)()

        If (IsBlockValid()) Then
            ' The trip offset sums all three delays. For example, redundant 2, manual 3 and trip 5
            ' give offsets of +2 for redundant, +5 for manual and +10 for trip.
            Dim timeShift As Double = 0
            If (settingsGroup = SettingsGroup.SG0) Then
                timeShift = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.TRIP_DELAY_SG0, False))
                timeShift += CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG0, False))
                timeShift += CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_MANUAL_DELAY_SG0, False))
            Else
                timeShift = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.TRIP_DELAY_SG1, False))
                timeShift += CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG1, False))
                timeShift += CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_MANUAL_DELAY_SG1, False))
            End If

            For Each pt As PointF In GetLimitCurve(settingsGroup)
                tripCurve.Add(New PointF() With {.X = pt.X, .Y = CSng(pt.Y + timeShift)})
            Next
        End If

        Return tripCurve
    End Function

    ''' <summary>
    ''' Check if OELP block is assigned
    ''' </summary>
    ''' <returns>True - Assigned, False - Not Assigned</returns>
    ''' <remarks></remarks>
    Public Function IsAssigned() As Boolean
        Return MyBase.IsAssigned(BlockKeys(selectedBlock))
    End Function

    ''' <summary>
    ''' Sub-keys 31 and 46 hold constant A for groups 0 and 1. Any value other than SG0 reads group
    ''' 1, and the same rule holds for B and C below.
    ''' </summary>
    Private Function GetCurveConstantA(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0
        If (settingsGroup = SettingsGroup.SG0) Then
            value = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.A_CONSTANT_SG0, False))
        Else
            value = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.A_CONSTANT_SG1, False))
        End If
        Return value
    End Function

    Private Function GetCurveConstantB(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0
        If (settingsGroup = SettingsGroup.SG0) Then
            value = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.B_CONSTANT_SG0, False))
        Else
            value = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.B_CONSTANT_SG1, False))
        End If
        Return value
    End Function

    Private Function GetCurveConstantC(settingsGroup As SettingsGroup) As Double
        Dim value As Double = 0
        If (settingsGroup = SettingsGroup.SG0) Then
            value = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.C_CONSTANT_SG0, False))
        Else
            value = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.C_CONSTANT_SG1, False))
        End If
        Return value
    End Function

#End Region

#Region "Undo Support"
    Public Sub GetBlockState(ByVal strm As IO.Stream)

        ' A null stream is rejected before any state is taken or written.
        If (strm Is Nothing) Then
            Throw New ArgumentException("parameter cannot be null", "strm")
        End If

        ' Only the entry for the current configuration type is replaced. Entries for other types,
        ' loaded by HasBlockStateChanged, are kept and written out again.
        dictBlockState(MyBase.ConfigurationType) = GetCurrentBlockState()

        ' The whole dictionary is serialized with BlockState. Renaming or removing a BlockState
        ' property changes what is written, so states saved earlier would no longer read back the
        ' same.
        Dim formatter As New System.Runtime.Serialization.DataContractSerializer(GetType(Dictionary(Of Utilities.ConfigType, BlockState)))
        formatter.WriteObject(strm, dictBlockState)
        strm.Flush()
        ' The stream is rewound so the caller can read the saved state from the start.
        strm.Position = 0
    End Sub

    Private Function GetCurrentBlockState() As BlockState
        Dim blkState As New BlockState()
        With blkState
            ' The delays are read from the same sub-keys the curve methods use, so the snapshot
            ' matches what the curves are drawn from.
            .ConfigurationType = MyBase.ConfigurationType
            '3 curve setpoints: A, B, C [our curve constants]
            .CurveConstantA_SG0 = GetCurveConstantA(SettingsGroup.SG0)
            .CurveConstantB_SG0 = GetCurveConstantB(SettingsGroup.SG0)
            .CurveConstantC_SG0 = GetCurveConstantC(SettingsGroup.SG0)
            'Transfer delay times
            .TransferToRedundantDelay_SG0 = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG0, False))
            .TransferToManualDelay_SG0 = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_MANUAL_DELAY_SG0, False))
            'Trip delay time will have minimum time based on transfer times
            .TripDelay_SG0 = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.TRIP_DELAY_SG0, False))

            '3 curve setpoints: A, B, C [our curve constants]
            .CurveConstantA_SG1 = GetCurveConstantA(SettingsGroup.SG1)
            .CurveConstantB_SG1 = GetCurveConstantB(SettingsGroup.SG1)
            .CurveConstantC_SG1 = GetCurveConstantC(SettingsGroup.SG1)
            'Transfer delay times
            .TransferToRedundantDelay_SG1 = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_REDUNDANT_DELAY_SG1, False))
            .TransferToManualDelay_SG1 = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.XFER_MANUAL_DELAY_SG1, False))
            'Trip delay time will have minimum time based on transfer times
            .TripDelay_SG1 = CDbl(MyBase.GetValue(BlockKeys(selectedBlock), OELP_SubKeys.TRIP_DELAY_SG1, False))
        End With
        Return blkState
    End Function

    Public Function HasBlockStateChanged(ByVal state As IO.Stream) As Boolean

        'If the state is Nothing then the block has been added to the 
        'schema. Flag the block as modified (Put it in Red Font).
        If state Is Nothing Then
            Return True
        End If

        'Flag used to determine if the block has changed
        Dim blockChanged As Boolean = True

        Dim formatter As New System.Runtime.Serialization.DataContractSerializer(GetType(Dictionary(Of Utilities.ConfigType, BlockState)))

        ' The stream is read from its start whatever position the caller left it at.
        state.Position = 0
        ' The held dictionary is replaced by the saved one, so the next GetBlockState writes these
        ' entries back with only the current type updated.
        dictBlockState = CType(formatter.ReadObject(state), Dictionary(Of Utilities.ConfigType, BlockState))
        'Get the previous state of the block that we had saved
        If Not dictBlockState Is Nothing Then
            Dim savedBlockState As BlockState = Nothing
            ' If there is no saved entry for this configuration type, blockChanged stays True.
            If dictBlockState.TryGetValue(MyBase.ConfigurationType, savedBlockState) Then
                'Get the current state of the block
                Dim currentBlockState As BlockState = GetCurrentBlockState()
                ' Double.Equals compares exactly, so any difference in any of the twelve settings
                ' counts as a change. ConfigurationType itself is not compared.
                If currentBlockState.CurveConstantA_SG0.Equals(savedBlockState.CurveConstantA_SG0) Then
                    If currentBlockState.CurveConstantB_SG0.Equals(savedBlockState.CurveConstantB_SG0) Then
                        If currentBlockState.CurveConstantC_SG0.Equals(savedBlockState.CurveConstantC_SG0) Then
                            If currentBlockState.TransferToRedundantDelay_SG0.Equals(savedBlockState.TransferToRedundantDelay_SG0) Then
                                If currentBlockState.TransferToManualDelay_SG0.Equals(savedBlockState.TransferToManualDelay_SG0) Then
                                    If currentBlockState.TripDelay_SG0.Equals(savedBlockState.TripDelay_SG0) Then
                                        If currentBlockState.CurveConstantA_SG1.Equals(savedBlockState.CurveConstantA_SG1) Then
                                            If currentBlockState.CurveConstantB_SG1.Equals(savedBlockState.CurveConstantB_SG1) Then
                                                If currentBlockState.CurveConstantC_SG1.Equals(savedBlockState.CurveConstantC_SG1) Then
                                                    If currentBlockState.TransferToRedundantDelay_SG1.Equals(savedBlockState.TransferToRedundantDelay_SG1) Then
                                                        If currentBlockState.TransferToManualDelay_SG1.Equals(savedBlockState.TransferToManualDelay_SG1) Then
                                                            If currentBlockState.TripDelay_SG1.Equals(savedBlockState.TripDelay_SG1) Then
                                                                blockChanged = False
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                currentBlockState = Nothing
            End If
        End If
        Return blockChanged
    End Function
#End Region

End Class
