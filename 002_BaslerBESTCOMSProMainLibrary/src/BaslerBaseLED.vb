' Shows a colored LED for a data-exchange value by matching that value against configured ranges.
' Range text is parsed by SetLEDRanges into LEDRange entries, whether it arrives through
' DXApplyProperty or the LEDRangeText setter. DXSetValue then asks FindLED for the first matching
' entry and lights uiBaseLED with its color. When nothing matches it shows the default LED, and
' when the control is disabled it shows gray. Derived controls supply uiBaseCaption and uiBaseLED,
' as BaslerLEDAndLabel does in its constructor.
Imports Basler.BESTCOMSPro.Utilities

Public MustInherit Class BaslerBaseLED
   Inherits EZSettingsControl

   Protected Sub New()
      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
   End Sub

#Region "Enums & Custom DX props"
   Public Enum CustomPropKey
      LEDRanges = 1001
      ControlStyle = 1002
   End Enum
   Public Enum EnumControlStyle
      Normal
      BlackBackgoundWhiteText
   End Enum

   Private Enum EnumRangeType
      NumericRange
      ValueMatch
   End Enum
#End Region

#Region "Member Variables"
   ''' <summary>
   ''' Holds the parsed entries in text order, which matters because FindLED returns the first
   ''' match.
   ''' </summary>
   Private LEDRanges As New List(Of LEDRange)

   Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.BaslerBaseLED")

   Private _controlStyle As EnumControlStyle
   Private _ledRange As String = String.Empty
#End Region

#Region "DX"
   ''' <summary>
   ''' Routes the two custom property IDs to this class's own setters before the base class handles
   ''' the ID.
   ''' </summary>
   Public Overrides Sub DXApplyProperty(ByVal propid As Integer, ByVal val As Object)
      Select Case propid
         Case CustomPropKey.LEDRanges
            SetLEDRanges(val)
         Case CustomPropKey.ControlStyle
            Me.ControlStyle = CType(val, EnumControlStyle)
         Case Else
      End Select

      ' This has to be last because MyBase.DXApplyProperty() triggers the PropertyGrid.Refresh(), so any custom properties must be set before calling this. 
      MyBase.DXApplyProperty(propid, val)
   End Sub

   Public Overrides Sub DXSetValue(ByVal val As String, Optional ByVal context As String = "")
      Try
         MyBase.DXSetValue(val, context)

         ' The base value is always stored first; the LED color is then chosen only for an enabled
         ' control.
         If Me.Enabled Then
            Dim led As LEDRange = FindLED(val)
            If led IsNot Nothing Then
               Me.uiBaseLED.DisplayLED(led.LEDColor)
            Else
               Me.uiBaseLED.DisplayDefaultLED()
            End If
         Else
            Me.uiBaseLED.DisplayLED(Color.Gray.ToString()) ' Else if control is disabled make led gray
         End If
      Catch ex As Exception
         log.Error(ex)
      End Try
   End Sub
#End Region

   ''' <summary>
   ''' Scans the entries in order and returns the first hit. Match entries compare trimmed,
   ''' case-insensitive text, so " TRUE " matches "True". Numeric entries accept a value strictly
   ''' inside the range widened by Tolerance, so range 0 to 10 accepts 10, since 10 &lt; 10 + 1E-11.
   ''' A value that does not parse as a number never hits a numeric entry.
   ''' </summary>
   Private Function FindLED(ByVal val As String) As LEDRange
      Dim numVal As Double
      For Each led As LEDRange In LEDRanges
         If led.RangeType = EnumRangeType.ValueMatch AndAlso led.ValueMatch.ToLower.Trim = val.ToLower.Trim Then
            Return led
         ElseIf led.RangeType = EnumRangeType.NumericRange AndAlso _
             Double.TryParse(val, numVal) AndAlso _
             numVal > (led.Lower - led.Tolerance) AndAlso _
             numVal < (led.Upper + led.Tolerance) Then
            Return led
         End If
      Next
      Return Nothing ' outside any ranges
   End Function

   Private Sub SetLEDRanges(ByVal val As String)
      Try
         ' Each call replaces every earlier entry rather than adding to them.
         Me.LEDRanges.Clear()
         Dim ledsStr As String() = val.Split(";")
         For Each s As String In ledsStr
            Dim parts As String() = s.Split(",")
            ' Entries with any other part count are skipped silently. For example, an empty string
            ' yields one part and so adds nothing.
            Select Case parts.Count
               Case 2
                  Dim led As New LEDRange(parts(0), parts(1))
                  Me.LEDRanges.Add(led)
               Case 3
                  ' The first number is the lower bound and the second the upper bound. If CDbl
                  ' fails, the exception is logged and only the entries parsed before it remain.
                  Dim led As New LEDRange(CDbl(parts(0)), CDbl(parts(1)), parts(2))
                  Me.LEDRanges.Add(led)
            End Select
         Next
      Catch ex As Exception
         log.Error(ex)
      End Try
   End Sub

#Region "Custom Properties"
   <System.ComponentModel.Description("ControlStyle")> _
<System.ComponentModel.Category("EZProperties"), _
 System.ComponentModel.Localizable(False), _
 System.ComponentModel.DefaultValue(EnumControlStyle.Normal)> _
   Public Property ControlStyle() As EnumControlStyle
      Get
         Return Me._controlStyle
      End Get
      Set(ByVal value As EnumControlStyle)
         Me._controlStyle = value
         ' The caption can still be Nothing if the style is set before a derived constructor
         ' assigns it. In that case only the value is stored and no colors change.
         If Me.uiBaseCaption IsNot Nothing Then
            Select Case Me._controlStyle
               Case EnumControlStyle.Normal
                  Me.BackColor = SystemColors.Control
                  Me.uiBaseCaption.BackColor = SystemColors.Control
                  Me.uiBaseCaption.ForeColor = Color.Black
               Case EnumControlStyle.BlackBackgoundWhiteText
                  Me.BackColor = Color.Black
                  Me.uiBaseCaption.BackColor = Color.Black
                  Me.uiBaseCaption.ForeColor = Color.White
            End Select
         End If
      End Set
   End Property

   <System.ComponentModel.Description("LED Range (i.e. True,Green;False,Red or upper,lower,color;upper,lower,color)")> _
   <System.ComponentModel.Category("EZProperties"), _
    System.ComponentModel.Localizable(False), _
    System.ComponentModel.DefaultValue("")> _
   Public Property LEDRangeText() As String
      Get
         Return Me._ledRange
      End Get
      Set(ByVal value As String)
         Me._ledRange = value
         ' Setting the text reparses it immediately, so the LED reflects the new ranges on the
         ' next DXSetValue.
         SetLEDRanges(Me._ledRange)
      End Set
   End Property
#End Region

   Private Class LEDRange
      Public Property LEDColor As String
      Public Property RangeType As EnumRangeType
      Public Property Lower As Double
      Public Property Upper As Double
      Public Property Tolerance As Double
      Public Property ValueMatch As String

      Public Sub New(ByVal rlower As Double, ByVal rupper As Double, ByVal clr As String)
         ' This tiny margin lets a value equal to a bound count as inside the range, despite the
         ' strict comparisons in FindLED.
         Me.Tolerance = 0.00000000001
         Me.Lower = rlower
         Me.Upper = rupper
         Me.LEDColor = clr
         Me.RangeType = EnumRangeType.NumericRange
      End Sub

      Public Sub New(ByVal match As String, ByVal clr As String)
         Me.Tolerance = 0.00000000001
         Me.ValueMatch = match
         Me.LEDColor = clr
         Me.RangeType = EnumRangeType.ValueMatch
      End Sub
   End Class


   ''' <summary>
   ''' Prevent Reference leak in Dev Express
   ''' </summary>
   Private Sub BaslerBaseLED_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
      ' Drops the entries when the control is disposed.
      If Me.LEDRanges IsNot Nothing Then
         Me.LEDRanges.Clear()
         Me.LEDRanges = Nothing
      End If
   End Sub
End Class
