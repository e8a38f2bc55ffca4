' Reads and writes the six-point P-Q curve of the MEL_P block for two settings groups, always
' under the single KEY constant. GetCurveList builds the curve for a given group.
' GetActiveCurveList first asks GetActiveSettingsGroup which group the STG_SELECT flag picks, then
' builds that group's curve. GetTripCurve and GetTransferCurve take the same curve and lower every
' Q by a stored per-group amount. UpdatePoint writes one point back, placing its writes between
' App.BeginBatchAssignmentUpdate and App.EndBatchAssignmentUpdate.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class MEL_LogicBlock : Inherits BaseLogicBlock

    Public Enum SettingsGroup
        SG0 = 0
        SG1 = 1
    End Enum

#Region "Constants"

    Private Const KEY As String = "MEL_P"

#End Region

#Region "Enums"

    ''' <summary>
    ''' Invalid (-1) is the sentinel UpdatePoint uses for a coordinate that has no setting. Each SG1
    ''' subkey sits 23 above its SG0 counterpart, for example Q1 at 30 and 53. P1 and Q6 have no
    ''' subkeys because those coordinates are fixed at 0.
    ''' </summary>
    Public Enum MEL_SubKeys
        Invalid = -1
        STG_SELECT = 8

        TRIP_SG0 = 22
        XFER_SG0 = 23

        P2_SG0 = 25
        P3_SG0 = 26
        P4_SG0 = 27
        P5_SG0 = 28
        P6_SG0 = 29

        Q1_SG0 = 30
        Q2_SG0 = 31
        Q3_SG0 = 32
        Q4_SG0 = 33
        Q5_SG0 = 34

        TRIP_SG1 = 45
        XFER_SG1 = 46

        P2_SG1 = 48
        P3_SG1 = 49
        P4_SG1 = 50
        P5_SG1 = 51
        P6_SG1 = 52

        Q1_SG1 = 53
        Q2_SG1 = 54
        Q3_SG1 = 55
        Q4_SG1 = 56
        Q5_SG1 = 57
    End Enum

#End Region

#Region "Nested Class: PQPoint"

    ''' <summary>
    ''' A mutable P and Q pair, used both for curve points read from settings and for the value
    ''' handed to UpdatePoint.
    ''' </summary>
    Public Class PQPoint
        Public Property P As Double
        Public Property Q As Double
    End Class

#End Region

#Region "Construction"

    Public Sub New(app As MainLibrary.IApplication, configuration As Utilities.ConfigType)
        MyBase.New(app, configuration, KEY, "")
    End Sub

#End Region

#Region "Methods"

    Public Function GetActiveCurveList() As IEnumerable(Of PQPoint)
        Dim curveList As IEnumerable(Of PQPoint) = GetCurveList(GetActiveSettingsGroup())

        Return curveList

    End Function

    Public Function GetActiveSettingsGroup() As SettingsGroup
        If CBool(GetValueBool(KEY, CInt(MEL_SubKeys.STG_SELECT), False)) Then
            Return SettingsGroup.SG1
        Else
            Return SettingsGroup.SG0
        End If
    End Function

    ''' <summary>
    ''' Returns six points in stored order, without sorting. Point 1 has P fixed at 0 and a stored
    ''' Q, points 2 to 5 read both coordinates, and point 6 has a stored P with Q fixed at 0. With
    ''' Q1=30 and P6=80 the curve runs from (0,30) to (80,0). A group outside SG0 and SG1 matches no
    ''' case and yields an empty list.
    ''' </summary>
    Public Function GetCurveList(settingsGroup As SettingsGroup) As IEnumerable(Of PQPoint)
        Dim curveList As List(Of PQPoint) = New List(Of PQPoint)()

        Select Case settingsGroup
            Case SettingsGroup.SG0
                curveList.Add(
                    New PQPoint() With {.P = 0, .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q1_SG0), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P2_SG0), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q2_SG0), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P3_SG0), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q3_SG0), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P4_SG0), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q4_SG0), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P5_SG0), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q5_SG0), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P6_SG0), False)), .Q = 0})

            Case SettingsGroup.SG1
                curveList.Add(
                    New PQPoint() With {.P = 0, .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q1_SG1), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P2_SG1), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q2_SG1), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P3_SG1), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q3_SG1), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P4_SG1), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q4_SG1), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P5_SG1), False)),
                                        .Q = CDbl(GetValue(KEY, CInt(MEL_SubKeys.Q5_SG1), False))})

                curveList.Add(
                    New PQPoint() With {.P = CDbl(GetValue(KEY, CInt(MEL_SubKeys.P6_SG1), False)), .Q = 0})

        End Select
        Return curveList
    End Function

    Public Function GetTransferCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PQPoint)

        Dim curveList As List(Of PQPoint) = New List(Of PQPoint)()
        ' Any group other than SG0 reads the SG1 shift. GetCurveList returns no points for values
        ' outside the two groups, so such a call still returns an empty list.
        Dim shift As Double = 0

        If settingsGroup = SettingsGroup.SG0 Then
            shift = CDbl(GetValue(KEY, CInt(MEL_SubKeys.XFER_SG0), False))
        Else
            shift = CDbl(GetValue(KEY, CInt(MEL_SubKeys.XFER_SG1), False))
        End If

        ' P is copied unchanged and the shift is subtracted from every Q, including the fixed zero
        ' of point 6. With a shift of 5, the points (0,30) and (80,0) become (0,25) and (80,-5).
        ' The result is built from new PQPoint objects.
        For Each curvePoint As PQPoint In GetCurveList(settingsGroup)
            curveList.Add(New PQPoint() With {.P = curvePoint.P, .Q = curvePoint.Q - shift})
        Next

        Return curveList

    End Function

    ''' <summary>
    ''' Same derivation as GetTransferCurve, except the TRIP subkeys supply the amount by which
    ''' every Q is lowered.
    ''' </summary>
    Public Function GetTripCurve(settingsGroup As SettingsGroup) As IEnumerable(Of PQPoint)

        Dim curveList As List(Of PQPoint) = New List(Of PQPoint)()
        Dim shift As Double = 0

        If settingsGroup = SettingsGroup.SG0 Then
            shift = CDbl(GetValue(KEY, CInt(MEL_SubKeys.TRIP_SG0), False))
        Else
            shift = CDbl(GetValue(KEY, CInt(MEL_SubKeys.TRIP_SG1), False))
        End If

        For Each curvePoint As PQPoint In GetCurveList(settingsGroup)
            curveList.Add(New PQPoint() With {.P = curvePoint.P, .Q = curvePoint.Q - shift})
        Next

        Return curveList

    End Function

    ''' <summary>
    ''' Adds a parameterless overload that forwards the fixed KEY to the inherited IsAssigned.
    ''' </summary>
    Public Overloads Function IsAssigned() As Boolean
        Return IsAssigned(KEY)
    End Function

    ''' <summary>
    ''' pointNumber counts from 1 to 6 in the order GetCurveList returns points. Point 1 writes only
    ''' Q and point 6 writes only P, matching the coordinates fixed at 0 in the curve. Any other
    ''' number leaves both keys Invalid, so nothing is written, although the batch is still opened
    ''' and closed. Any group other than SG0 maps to SG1 keys.
    ''' </summary>
    Public Sub UpdatePoint(group As SettingsGroup, pointNumber As Integer,
                           point As PQPoint)

        Try
            Dim keyP As MEL_SubKeys = MEL_SubKeys.Invalid
            Dim keyQ As MEL_SubKeys = MEL_SubKeys.Invalid

            Select Case pointNumber
                Case 1
                    If group = SettingsGroup.SG0 Then
                        keyQ = MEL_SubKeys.Q1_SG0
                    Else
                        keyQ = MEL_SubKeys.Q1_SG1
                    End If

                Case 2
                    If group = SettingsGroup.SG0 Then
                        keyP = MEL_SubKeys.P2_SG0
                        keyQ = MEL_SubKeys.Q2_SG0
                    Else
                        keyP = MEL_SubKeys.P2_SG1
                        keyQ = MEL_SubKeys.Q2_SG1
                    End If

                Case 3
                    If group = SettingsGroup.SG0 Then
                        keyP = MEL_SubKeys.P3_SG0
                        keyQ = MEL_SubKeys.Q3_SG0
                    Else
                        keyP = MEL_SubKeys.P3_SG1
                        keyQ = MEL_SubKeys.Q3_SG1
                    End If

                Case 4
                    If group = SettingsGroup.SG0 Then
                        keyP = MEL_SubKeys.P4_SG0
                        keyQ = MEL_SubKeys.Q4_SG0
                    Else
                        keyP = MEL_SubKeys.P4_SG1
                        keyQ = MEL_SubKeys.Q4_SG1
                    End If

                Case 5
                    If group = SettingsGroup.SG0 Then
                        keyP = MEL_SubKeys.P5_SG0
                        keyQ = MEL_SubKeys.Q5_SG0
                    Else
                        keyP = MEL_SubKeys.P5_SG1
                        keyQ = MEL_SubKeys.Q5_SG1
                    End If

                Case 6
                    If group = SettingsGroup.SG0 Then
                        keyP = MEL_SubKeys.P6_SG0
                    Else
                        keyP = MEL_SubKeys.P6_SG1
                    End If
            End Select

            ' The writes sit between this call and the EndBatchAssignmentUpdate in Finally, so the
            ' batch is closed even when an update throws.
            App.BeginBatchAssignmentUpdate()

            If keyP <> MEL_SubKeys.Invalid Then
                ' The value is passed as text from Double.ToString, which formats with the current
                ' culture.
                UpdateDecimal(KEY, CInt(keyP), point.P.ToString, Nothing)
            End If

            If keyQ <> MEL_SubKeys.Invalid Then
                UpdateDecimal(KEY, CInt(keyQ), point.Q.ToString, Nothing)
            End If

        Finally
            App.EndBatchAssignmentUpdate()

        End Try
    End Sub

#End Region

End Class
