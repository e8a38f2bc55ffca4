Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Reads and writes the under-excitation limit curve for two settings groups. Each curve has six
''' points, but point 1 fixes P at 0 and point 6 fixes Q at 0, so each group stores only ten
''' values.
''' </summary>
Public Class UEL_LogicBlock
  Inherits BaseLogicBlock

  ' the Key name for this logic block in the configurationData.xml file
  Private Const KEY As String = "UEL_P"


  ''' <summary>
  ''' Main constructor
  ''' </summary>
  ''' <param name="app"></param>
  ''' <param name="configuration"></param>
  Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
    MyBase.New(app, configuration, "UEL_P", "")
  End Sub

  ''' <summary>
  ''' Returns a list of points which make up the curve that
  ''' corresponds to the active settings group.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetActiveCurveList() As IEnumerable(Of PQPoint)
    Return GetCurveList(GetActiveSettingsGroup())
  End Function

  ''' <summary>
  ''' Returns the active settings group
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetActiveSettingsGroup() As SettingsGroup
    ' An unset or false group selection gives SG0, and only a true value selects SG1.
    If CBool(GetValueBool(KEY, UEL_SubKeys.STG_SELECT, False)) = False Then
      Return SettingsGroup.SG0
    Else
      Return SettingsGroup.SG1
    End If
  End Function

  ''' <summary>
  ''' Returns a list of points which make up the curve that
  ''' corresponds to the specified settings group.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetCurveList(ByVal settingsGroup As SettingsGroup) As IEnumerable(Of PQPoint)
    ' A group other than SG0 or SG1 matches no case and returns an empty list.
    Dim pointList As New List(Of PQPoint)

    Dim p2 As UEL_SubKeys
    Dim p3 As UEL_SubKeys
    Dim p4 As UEL_SubKeys
    Dim p5 As UEL_SubKeys
    Dim p6 As UEL_SubKeys
    Dim q1 As UEL_SubKeys
    Dim q2 As UEL_SubKeys
    Dim q3 As UEL_SubKeys
    Dim q4 As UEL_SubKeys
    Dim q5 As UEL_SubKeys

    Select Case settingsGroup
      Case SettingsGroup.SG0
        p2 = UEL_SubKeys.P2_SG0
        p3 = UEL_SubKeys.P3_SG0
        p4 = UEL_SubKeys.P4_SG0
        p5 = UEL_SubKeys.P5_SG0
        p6 = UEL_SubKeys.P6_SG0
        q1 = UEL_SubKeys.Q1_SG0
        q2 = UEL_SubKeys.Q2_SG0
        q3 = UEL_SubKeys.Q3_SG0
        q4 = UEL_SubKeys.Q4_SG0
        q5 = UEL_SubKeys.Q5_SG0

        ' Points are added in order 1 to 6, so list index 0 is pointNumber 1 in UpdatePoint.
        pointList.Add(New PQPoint() With {.P = 0.0F, .Q = CDbl(GetValue(KEY, q1, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p2, False)), .Q = CDbl(GetValue(KEY, q2, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p3, False)), .Q = CDbl(GetValue(KEY, q3, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p4, False)), .Q = CDbl(GetValue(KEY, q4, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p5, False)), .Q = CDbl(GetValue(KEY, q5, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p6, False)), .Q = 0F})

      Case SettingsGroup.SG1
        p2 = UEL_SubKeys.P2_SG1
        p3 = UEL_SubKeys.P3_SG1
        p4 = UEL_SubKeys.P4_SG1
        p5 = UEL_SubKeys.P5_SG1
        p6 = UEL_SubKeys.P6_SG1
        q1 = UEL_SubKeys.Q1_SG1
        q2 = UEL_SubKeys.Q2_SG1
        q3 = UEL_SubKeys.Q3_SG1
        q4 = UEL_SubKeys.Q4_SG1
        q5 = UEL_SubKeys.Q5_SG1

        pointList.Add(New PQPoint() With {.P = 0.0F, .Q = CDbl(GetValue(KEY, q1, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p2, False)), .Q = CDbl(GetValue(KEY, q2, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p3, False)), .Q = CDbl(GetValue(KEY, q3, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p4, False)), .Q = CDbl(GetValue(KEY, q4, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p5, False)), .Q = CDbl(GetValue(KEY, q5, False))})
        pointList.Add(New PQPoint() With {.P = CDbl(GetValue(KEY, p6, False)), .Q = 0F})
    End Select

    Return pointList
  End Function

  ''' <summary>
  ''' Returns a list of points which represent the transfer curve for
  ''' this element.
  ''' </summary>
  ''' <param name="settingsGroup">Which settings group is to be used.</param>
  ''' <returns></returns>
  ''' <remarks>This method utilizes the GetCurveList method to get
  ''' the permisive curve and then maps those points to the transfer curve.</remarks>
  Public Function GetTransferCurve(ByVal settingsGroup As UEL_LogicBlock.SettingsGroup) As IEnumerable(Of PQPoint)

    Dim tqList As New List(Of PQPoint)
    Dim offsetQ As Double = 0.0F

    ' get the transfer offset
    If settingsGroup = settingsGroup.SG0 Then
      offsetQ = CDbl(GetValue(KEY, UEL_SubKeys.XFER_SG0, False))
    Else
      offsetQ = CDbl(GetValue(KEY, UEL_SubKeys.XFER_SG1, False))
    End If

    ' Each transfer point keeps its P and lowers Q by the offset. For example, Q -0.40 with an
    ' offset of 0.10 gives -0.50.
    For Each curvePt As PQPoint In GetCurveList(settingsGroup)
      ' apply the offset to the permisive curve to get the transfer curve
      tqList.Add(New PQPoint() With {.P = curvePt.P, .Q = curvePt.Q - offsetQ})
    Next

    Return tqList
  End Function

  ''' <summary>
  ''' Returns a list of points which represent the trip curve for
  ''' this element.
  ''' </summary>
  ''' <param name="settingsGroup">Which settings group is to be used.</param>
  ''' <returns></returns>
  ''' <remarks>This method utilizes the GetCurveList method to get
  ''' the permisive curve and then maps those points to the trip curve.</remarks>
  Public Function GetTripCurve(ByVal settingsGroup As UEL_LogicBlock.SettingsGroup) As IEnumerable(Of PQPoint)

    Dim tqList As New List(Of PQPoint)
    Dim offsetQ As Double = 0.0F

    ' get the trip offset
    If settingsGroup = settingsGroup.SG0 Then
      offsetQ = CDbl(GetValue(KEY, UEL_SubKeys.TRIP_SG0, False))
    Else
      offsetQ = CDbl(GetValue(KEY, UEL_SubKeys.TRIP_SG1, False))
    End If

    ' The trip curve has the same six P values as the permissive curve, with Q lowered by the
    ' trip offset.
    For Each curvePt As PQPoint In GetCurveList(settingsGroup)
      ' apply the offset to the permisive curve to get the trip curve
      tqList.Add(New PQPoint() With {.P = curvePt.P, .Q = curvePt.Q - offsetQ})
    Next

    Return tqList
  End Function

  ''' <summary>
  ''' Returns true is this element has been assigned to this scheme
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsAssigned() As Boolean
    Return MyBase.IsAssigned(KEY)
  End Function

  ''' <summary>
  ''' Updates the setting point
  ''' </summary>
  ''' <param name="group">Setting group to update.</param>
  ''' <param name="pointNumber">Point number of the settings group to update.</param>
  ''' <param name="point">New Setting to be loaded to the relay.</param>
  ''' <remarks></remarks>
  Public Sub UpdatePoint(ByVal group As SettingsGroup, ByVal pointNumber As Integer, ByVal point As PQPoint)
    Try

      ' Invalid means the point has no such value: point 1 has no P and point 6 has no Q. A
      ' pointNumber outside 1 to 6 leaves both keys Invalid, so nothing is written.
      Dim pSubKey As UEL_SubKeys = UEL_SubKeys.Invalid
      Dim qSubKey As UEL_SubKeys = UEL_SubKeys.Invalid

      Select Case pointNumber
        Case 1
          If group = SettingsGroup.SG0 Then
            qSubKey = UEL_SubKeys.Q1_SG0
          Else
            qSubKey = UEL_SubKeys.Q1_SG1
          End If

        Case 2
          If group = SettingsGroup.SG0 Then
            pSubKey = UEL_SubKeys.P2_SG0
            qSubKey = UEL_SubKeys.Q2_SG0
          Else
            pSubKey = UEL_SubKeys.P2_SG1
            qSubKey = UEL_SubKeys.Q2_SG1
          End If

        Case 3
          If group = SettingsGroup.SG0 Then
            pSubKey = UEL_SubKeys.P3_SG0
            qSubKey = UEL_SubKeys.Q3_SG0

          Else
            pSubKey = UEL_SubKeys.P3_SG1
            qSubKey = UEL_SubKeys.Q3_SG1
          End If

        Case 4
          If group = SettingsGroup.SG0 Then
            pSubKey = UEL_SubKeys.P4_SG0
            qSubKey = UEL_SubKeys.Q4_SG0
          Else
            pSubKey = UEL_SubKeys.P4_SG1
            qSubKey = UEL_SubKeys.Q4_SG1
          End If

        Case 5
          If group = SettingsGroup.SG0 Then
            pSubKey = UEL_SubKeys.P5_SG0
            qSubKey = UEL_SubKeys.Q5_SG0
          Else
            pSubKey = UEL_SubKeys.P5_SG1
            qSubKey = UEL_SubKeys.Q5_SG1
          End If

        Case 6
          If group = SettingsGroup.SG0 Then
            pSubKey = UEL_SubKeys.P6_SG0
          Else
            pSubKey = UEL_SubKeys.P6_SG1
          End If
      End Select
      ' The P and Q writes share one batch update. The Finally block ends the batch even when an
      ' update throws.
      App.BeginBatchAssignmentUpdate()
      If pSubKey <> UEL_SubKeys.Invalid Then
        UpdateDecimal(KEY, pSubKey, point.P.ToString())
      End If

      If qSubKey <> UEL_SubKeys.Invalid Then
        UpdateDecimal(KEY, qSubKey, point.Q.ToString())
      End If
    Finally
      App.EndBatchAssignmentUpdate()
    End Try
  End Sub

  ''' <summary>
  ''' Defines each of the setting sub-key boundaries
  ''' </summary>
  ''' <remarks></remarks>
  Public Enum UEL_SubKeys
    ''' <summary>
    ''' These are setting sub-key numbers in the configuration data, not sequential indices, so
    ''' they must not be renumbered. Each SG1 key is its SG0 key plus 23, for example P2 34 to 57
    ''' and TRIP 30 to 53.
    ''' </summary>
    Invalid = 0
    STG_SELECT = 10
    TRIP_SG0 = 30
    XFER_SG0 = 44
    P2_SG0 = 34
    P3_SG0 = 35
    P4_SG0 = 36
    P5_SG0 = 37
    P6_SG0 = 38

    Q1_SG0 = 39
    Q2_SG0 = 40
    Q3_SG0 = 41
    Q4_SG0 = 42
    Q5_SG0 = 43

    TRIP_SG1 = 53
    XFER_SG1 = 67
    P2_SG1 = 57
    P3_SG1 = 58
    P4_SG1 = 59
    P5_SG1 = 60
    P6_SG1 = 61

    Q1_SG1 = 62
    Q2_SG1 = 63
    Q3_SG1 = 64
    Q4_SG1 = 65
    Q5_SG1 = 66
  End Enum

  ''' <summary>
  ''' Defines the two lift settings groups available.
  ''' </summary>
  ''' <remarks></remarks>
  Public Enum SettingsGroup
    SG0 = 0
    SG1 = 1
  End Enum

  ' defines the data structure that holds an x and y point 
  ' so we can insert that into the graph
  Public Class PQPoint
    Property P As Double
    Property Q As Double
  End Class

End Class
