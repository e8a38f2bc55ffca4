''' <summary>
''' Class that handles the on screen drawing of curves, worksheet refreshing, and updating the points of the
''' curves when the worksheet values are changed.  This class is a connection between the 
''' BaseCapabilityCurveController and MEL_LogicBlock classes.  This class calls the BaseCapabilityCurveController 
''' to draw the curves and indirectly calls the MEL_LogicBlock class to get the curve values to display on the view.
''' </summary>
''' <remarks></remarks>
Public Class MELCurveController
    Inherits BaseCapabilityCurveController

    Private Const MELBLOCKNAME As String = "MEL_P"
    Private Const PropBagId As String = "MEL_P"

    ''' <summary>
    ''' Get a list of the points on the limit curve from the specified settings group
    ''' </summary>
    ''' <param name="group">Setting group</param>
    ''' <returns>a list of points for the limit curve</returns>
    ''' <remarks>Called via BaseCapabilityCurveController.ReloadWorksheet
    ''' and BaseCapabilityCurveController.RedrawCurves</remarks>
    Protected Overrides Function GetLimitCurveData(ByVal group As SettingsGroup) As IEnumerable(Of PQPoint)
        ' Each call creates its own MEL_LogicBlock, and the Using block disposes it. An unassigned
        ' block yields an empty list, not Nothing, so no limit curve is drawn.
        Dim data As List(Of PQPoint)
        Using melLogicBlock As New MEL_LogicBlock(App, Me.ConfigurationType())
            Dim isAssigned As Boolean = melLogicBlock.IsAssigned()
            data = New List(Of PQPoint)
            If (isAssigned) Then
                ' Any group other than SG1 is mapped to the logic block's SG0.
                Dim settingsGrp As MEL_LogicBlock.SettingsGroup = MEL_LogicBlock.SettingsGroup.SG0
                If (group = BaseCapabilityCurveController.SettingsGroup.SG1) Then
                    settingsGrp = MEL_LogicBlock.SettingsGroup.SG1
                End If
                ' Points are copied from the logic block's own PQPoint type into the type used by
                ' the base controller. The source list is copied to an array before iterating.
                Array.ForEach(Of MEL_LogicBlock.PQPoint)(melLogicBlock.GetCurveList(settingsGrp).ToArray(),
                                                         Sub(pt)
                                                             data.Add(New PQPoint() With {.P = pt.P, .Q = pt.Q})
                                                         End Sub)
            End If
        End Using
        Return data
    End Function

    ''' <summary>
    ''' Get a list of the points on the transfer curve from the specified settings group
    ''' </summary>
    ''' <param name="group">Setting group</param>
    ''' <returns>a list of points for the transfer curve</returns>
    ''' <remarks>Called via BaseCapabilityCurveController.ReloadWorksheet
    ''' and BaseCapabilityCurveController.RedrawCurves</remarks>
    Protected Overrides Function GetTransferCurveData(ByVal group As SettingsGroup) As IEnumerable(Of PQPoint)
        ' Same pattern as GetLimitCurveData: a new disposable logic block, an empty list when
        ' unassigned, and SG0 unless SG1 is given.
        Dim data As List(Of PQPoint)
        Using melLogicBlock As New MEL_LogicBlock(App, Me.ConfigurationType())
            Dim isAssigned As Boolean = melLogicBlock.IsAssigned()
            data = New List(Of PQPoint)
            If (isAssigned) Then
                Dim settingsGrp As MEL_LogicBlock.SettingsGroup = MEL_LogicBlock.SettingsGroup.SG0
                If (group = BaseCapabilityCurveController.SettingsGroup.SG1) Then
                    settingsGrp = MEL_LogicBlock.SettingsGroup.SG1
                End If
                Array.ForEach(Of MEL_LogicBlock.PQPoint)(melLogicBlock.GetTransferCurve(settingsGrp).ToArray(),
                                                         Sub(pt)
                                                             data.Add(New PQPoint() With {.P = pt.P, .Q = pt.Q})
                                                         End Sub)
            End If
        End Using
        Return data
    End Function

    ''' <summary>
    ''' Get a list of the points on the trip curve from the specified settings group
    ''' </summary>
    ''' <param name="group">Setting group</param>
    ''' <returns>a list of points for the trip curve</returns>
    ''' <remarks>Called via BaseCapabilityCurveController.ReloadWorksheet
    ''' and BaseCapabilityCurveController.RedrawCurves</remarks>
    Protected Overrides Function GetTripCurveData(ByVal group As SettingsGroup) As IEnumerable(Of PQPoint)
        ' Same pattern as GetLimitCurveData, but the points come from GetTripCurve.
        Dim data As List(Of PQPoint)
        Using melLogicBlock As New MEL_LogicBlock(App, Me.ConfigurationType())
            Dim isAssigned As Boolean = melLogicBlock.IsAssigned()
            data = New List(Of PQPoint)
            If (isAssigned) Then
                Dim settingsGrp As MEL_LogicBlock.SettingsGroup = MEL_LogicBlock.SettingsGroup.SG0
                If (group = BaseCapabilityCurveController.SettingsGroup.SG1) Then
                    settingsGrp = MEL_LogicBlock.SettingsGroup.SG1
                End If
                Array.ForEach(Of MEL_LogicBlock.PQPoint)(melLogicBlock.GetTripCurve(settingsGrp).ToArray(),
                                                         Sub(pt)
                                                             data.Add(New PQPoint() With {.P = pt.P, .Q = pt.Q})
                                                         End Sub)
            End If
        End Using
        Return data
    End Function

    ''' <summary>
    ''' Update the MEL_LogicBlock object's point from the specified settings group, point number with the new point
    ''' </summary>
    ''' <param name="group">settings group</param>
    ''' <param name="pointNumber">point to update</param>
    ''' <param name="point">new point</param>
    ''' <remarks>Called from BaseCapabilityCurveController.UpdateWorksheet</remarks>
    Protected Overrides Sub UpdatePoint(ByVal group As SettingsGroup, ByVal pointNumber As Integer, ByVal point As PQPoint)
        ' Each point edit opens and disposes its own logic block. pointNumber is passed through
        ' unchanged, and only P and Q are copied.
        Using melLogicBlock As New MEL_LogicBlock(App, Me.ConfigurationType())
            Dim settingsGrp As MEL_LogicBlock.SettingsGroup = MEL_LogicBlock.SettingsGroup.SG0
            If (group = BaseCapabilityCurveController.SettingsGroup.SG1) Then
                settingsGrp = MEL_LogicBlock.SettingsGroup.SG1
            End If
            melLogicBlock.UpdatePoint(settingsGrp, pointNumber, New MEL_LogicBlock.PQPoint() With {.P = point.P, .Q = point.Q})
        End Using
    End Sub

    ''' <summary>
    ''' Tell the form the block name.  Used to set the title bar, determine if a device supports the settings group
    ''' </summary>
    ''' <value>Block Name</value>
    ''' <returns>Block Name</returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property BlockName() As String
        Get
            ' BlockName and PropertyBagID both return "MEL_P".
            Return MELBLOCKNAME
        End Get
    End Property

    ''' <summary>
    ''' Name of the PropertyBag which contains the setting limit data
    ''' </summary>
    ''' <value></value>
    ''' <returns>property bag string</returns>
    ''' <remarks></remarks>
    Protected Overrides ReadOnly Property PropertyBagID() As String
        Get
            Return MELBLOCKNAME
        End Get
    End Property

    ''' <summary>
    ''' The legends join two localized strings with a single space, for example "Limit" and "SG0"
    ''' give "Limit SG0".
    ''' </summary>
    Private ReadOnly delimiter As String = " "
    Private ReadOnly sg0Legend As String = ml_string(588, "SG0")
    Private ReadOnly sg1Legend As String = ml_string(589, "SG1")
    Protected Overrides ReadOnly Property Curve1Legend() As String
        Get
            Return String.Join(delimiter, ml_string(600, "Limit"), sg0Legend)
        End Get
    End Property

    Protected Overrides ReadOnly Property Curve2Legend() As String
        Get
            Return String.Join(delimiter, ml_string(600, "Limit"), sg1Legend)
        End Get
    End Property

    ''' <summary>
    ''' The visibility of each group's curve is stored in user settings, so the choice persists
    ''' beyond this controller instance.
    ''' </summary>
    Protected Overrides Property ShowSettingsGroup0Curve() As Boolean
        Get
            Return Basler.ConfigSettings.UserSettings.Get.ECM2_LimitCurves.ShowMEL_Group0
        End Get
        Set(ByVal value As Boolean)
            Basler.ConfigSettings.UserSettings.Get.ECM2_LimitCurves.ShowMEL_Group0 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from the SG0 flag, so each group's curve can be shown or hidden on its
    ''' own.
    ''' </summary>
    Protected Overrides Property ShowSettingsGroup1Curve() As Boolean
        Get
            Return Basler.ConfigSettings.UserSettings.Get.ECM2_LimitCurves.ShowMEL_Group1
        End Get
        Set(ByVal value As Boolean)
            Basler.ConfigSettings.UserSettings.Get.ECM2_LimitCurves.ShowMEL_Group1 = value
        End Set
    End Property

    Protected Overrides ReadOnly Property GraphTitle() As String
        Get
            Return ml_string(601, "MEL Curve")
        End Get
    End Property

End Class
