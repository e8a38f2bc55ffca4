' Maps the "RTC" clock block's settings to typed properties. The DSTCONFIG integer holds several
' packed bits: 0x1 enables DST, 0x2 chooses fixed over floating dates, 0x4 chooses UTC over local
' time, and 0x8 chooses IRIG decoding without year. Each property setter reads the word, changes
' its bits and passes the result to SetClockConfig, which writes only when the value changed. The
' constructor uses ClockConfigRules to build a list of NTP and IRIG update priorities.
' DXGetPriorities fills that list from the block and DXSavePriorities writes it back. Both check
' the same rule flags, so those flags must keep their construction values or GetPriority finds no
' entry.
Imports Basler.BESTCOMSPro.MAINLIBRARY
Imports BASLER.BESTCOMSPro.UTILITIES

Friend Class ClockLogicBlock
    Inherits BaseLogicBlock

#Region "Enums"
    Friend Enum Clock_LogicBlockKeys
        SNTP_IP = 0
        NTPUPDATEPRIORITY = 1
        IRIGBUPDAEPRIORITY = 2
        TIMEZONEHOUROFFSET = 3
        TIMEZONEMINOFFSET = 4
        'DST --Monitor----
        DSTCONFIG = 6

        'WRITES
        DSTSTARTMONTH = 8
        DSTSTARTDAY = 9
        DSTSTARTWEEKOFMONTH = 10
        DSTSTARTDAYOFWEEK = 11
        DSTSTARTHOUR = 12
        DSTSTARTMINUTE = 13
        DSTENDMONTH = 14
        DSTENDDAY = 15
        DSTENDWEEKOFMONTH = 16
        DSTENDDAYOFWEEK = 17
        DSTENDHOUR = 18
        DSTENDMINUTE = 19
        DSTBIASHOURS = 20
        DSTBIASMINUTES = 21
    End Enum

    Public Enum IRIGDecodeingFormat
        WithYear
        WithoutYear
    End Enum

    Friend Enum DSTMode
        Disabled
        FixedDates
        FloatingDates
    End Enum

    Friend Enum TimeZoneRespective
        LocalTimeZone
        UTC
    End Enum

    Private Enum ConfigBits
        EnableDisabled
        FixedFloat
        TimeZone
        IRIGFormat
    End Enum

    Friend Enum SyncMethods
        Rtc
        Ntp
        IrigB
        Dnp
    End Enum
#End Region

#Region "Classes"
    ''' <summary>
    ''' A mutable name and priority pair; DXGetPriorities changes Priority in place on the entry
    ''' found by name.
    ''' </summary>
    Public Class UpdatePriority
        Public Property Name As String
        Public Property Priority As Integer
        Public Sub New(nm As String, p As Integer)
            Name = nm
            Priority = p
        End Sub
    End Class
#End Region

#Region "Constants"
    Private Const CLOCK_KEY As String = "RTC"

    'MUST MATCH THE STRINGS SET IN THE UPDATE FILES
    Private Const Priority_NTP As String = "NTP"
    Private Const Priority_IRIG As String = "IRIG"
#End Region

#Region "Variables"
    ''' <summary>
    ''' SortPriorities replaces this list with a new one, so an enumerable taken earlier from
    ''' TimeUpdatePriorityList keeps the old order.
    ''' </summary>
    Private _timeUpdatePriorityList As List(Of UpdatePriority) = New List(Of UpdatePriority)
    Private ReadOnly _rules As ClockConfigRules
#End Region

#Region "Constructors"

    Public Sub New(ByVal app As MAINLIBRARY.IApplication, ByVal configuration As CONFIGTYPE, rules As ClockConfigRules)
        MyBase.New(app, configuration, CLOCK_KEY)
        _rules = rules
        InitializeTimePriorityList()

    End Sub

#End Region

#Region "Properties"

    Public Function GetPriority(ByVal name As String) As UpdatePriority
        ' Returns Nothing when no entry has that name, for example "IRIG" when HasIRIG was False
        ' at construction.
        Return _timeUpdatePriorityList.Find(Function(n) n.Name = name)
    End Function

    Public Sub SortPriorities()
        ' LINQ Order By is stable, so equal priorities keep insertion order: with both entries at
        ' 0, NTP stays ahead of IRIG.
        _timeUpdatePriorityList = (From u As UpdatePriority In _timeUpdatePriorityList Order By u.Priority).ToList()
    End Sub

    Public Property IRIGFormat As ClockLogicBlock.IRIGDecodeingFormat
        Get
            Return GetIRIGFormat()
        End Get
        Set(value As ClockLogicBlock.IRIGDecodeingFormat)
            SetIRIGFormat(value)
        End Set
    End Property

    Public Property Mode As DSTMode
        Get
            Return GetDSTMode()
        End Get
        Set(value As DSTMode)
            UpdateDSTMode(value)
        End Set
    End Property

    Public Property DSTTimeZone As TimeZoneRespective
        Get
            Return GetDSTTimeZone()
        End Get
        Set(value As TimeZoneRespective)
            UpdateDSTTimeZone(value)
        End Set
    End Property

    Public ReadOnly Property TimeUpdatePriorityList As IEnumerable(Of UpdatePriority)
        Get
            Return _timeUpdatePriorityList
        End Get
    End Property
#End Region

#Region "Methods"

#Region "IRIG"
    Private Sub SetIRIGFormat(format As ClockLogicBlock.IRIGDecodeingFormat)
        Dim val As Integer = Convert.ToInt32(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False))

        Select Case format
            Case ClockLogicBlock.IRIGDecodeingFormat.WithYear
                ' The mask &H7 keeps only bits 0 to 2, which clears the without-year bit: 13
                ' (1101) becomes 5 (0101).
                val = val And &H7
            Case ClockLogicBlock.IRIGDecodeingFormat.WithoutYear
                ' Sets bit 3 and leaves the others unchanged, so 5 becomes 13.
                val = val Or &H8
        End Select

        SetClockConfig(val)
    End Sub

    Private Function GetIRIGFormat() As ClockLogicBlock.IRIGDecodeingFormat
        Dim return_value As ClockLogicBlock.IRIGDecodeingFormat
        Dim val As Integer = Convert.ToInt32(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False))

        ' Bit 3 clear means the IRIG format includes the year.
        If (val And &H8) = 0 Then
            return_value = ClockLogicBlock.IRIGDecodeingFormat.WithYear
        Else
            return_value = ClockLogicBlock.IRIGDecodeingFormat.WithoutYear
        End If

        Return return_value
    End Function

#End Region

#Region "Time Zone"
    Private Function GetDSTTimeZone() As TimeZoneRespective
        Dim return_value As TimeZoneRespective
        Dim val As Integer = Convert.ToInt32(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False))

        If (val And &H4) = 0 Then
            return_value = TimeZoneRespective.LocalTimeZone
        Else
            return_value = TimeZoneRespective.UTC
        End If

        Return return_value
    End Function

    Private Sub UpdateDSTTimeZone(format As TimeZoneRespective)
        Dim val As Integer = Convert.ToInt32(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False))

        Select Case format
            Case TimeZoneRespective.LocalTimeZone
                ' The mask &HB clears only the UTC bit in the low four bits, so 15 becomes 11.
                val = val And &HB
            Case TimeZoneRespective.UTC
                val = val Or &H4
        End Select

        SetClockConfig(val)
    End Sub
#End Region

#Region "Mode"

    Private Function GetDSTMode() As DSTMode
        Dim return_value As DSTMode
        Dim val As Integer = Convert.ToInt32(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False))

        ' When the enable bit is clear, the result is Disabled whatever bit 1 holds.
        If (val And &H1) = 0 Then
            return_value = DSTMode.Disabled
        Else
            ' Bit 1 picks the date style: a word of 3 gives FixedDates and a word of 1 gives
            ' FloatingDates.
            val = val And &H2
            If val = 0 Then
                return_value = DSTMode.FloatingDates
            Else
                return_value = DSTMode.FixedDates
            End If
        End If

        Return return_value
    End Function

    Private Sub UpdateDSTMode(mode As DSTMode)
        Dim val As Integer = Convert.ToInt32(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False))

        Select Case mode
            Case Basler.BESTCOMSPro.ECM2.ClockLogicBlock.DSTMode.Disabled
                ' Clears only the enable bit and keeps bit 1, so the fixed or floating choice
                ' survives: 11 becomes 10.
                val = val And &HE
            Case Basler.BESTCOMSPro.ECM2.ClockLogicBlock.DSTMode.FixedDates
                ' Sets both the enable and fixed bits, so 4 becomes 7.
                val = val Or &H3
            Case Basler.BESTCOMSPro.ECM2.ClockLogicBlock.DSTMode.FloatingDates
                ' Clears bits 0 and 1 while keeping the UTC and IRIG bits, then sets enable: 15
                ' becomes 12, then 13.
                val = val And &HC
                val = val Or &H1

        End Select

        SetClockConfig(val)

    End Sub

#End Region

#Region "GUI Support"

    Public Sub DXGetPriorities()

        ' Writes block values into the existing entries without re-sorting; call SortPriorities
        ' afterwards if order matters.
        If _rules.HasNTP Then
            GetPriority(Priority_NTP).Priority = CInt(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.NTPUPDATEPRIORITY, False))
        End If

        If _rules.HasIRIG Then
            GetPriority(Priority_IRIG).Priority = CInt(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.IRIGBUPDAEPRIORITY, False))
        End If

    End Sub

    Public Sub DXSavePriorities()

        If _rules.HasNTP Then
            ' Each priority is written back as decimal text under its own sub key.
            UpdateInt(CLOCK_KEY, Clock_LogicBlockKeys.NTPUPDATEPRIORITY, GetPriority(Priority_NTP).Priority.ToString())
        End If
        If _rules.HasIRIG Then
            UpdateInt(CLOCK_KEY, Clock_LogicBlockKeys.IRIGBUPDAEPRIORITY, GetPriority(Priority_IRIG).Priority.ToString())
        End If

    End Sub

#End Region

    Private Sub InitializeTimePriorityList()
        ' Each entry the rules allow starts at priority 0 until DXGetPriorities loads the block
        ' values.
        If _rules.HasNTP Then
            _timeUpdatePriorityList.Add(New UpdatePriority(Priority_NTP, 0))
        End If

        If _rules.HasIRIG Then
            _timeUpdatePriorityList.Add(New UpdatePriority(Priority_IRIG, 0))
        End If

    End Sub

    Private Sub SetClockConfig(config As Integer)

        ' Compares the converted stored value with the new one so that an unchanged configuration
        ' causes no write.
        If DXBlock.ValueToInt(GetValue(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, False)) <> config Then
            UpdateInt(CLOCK_KEY, Clock_LogicBlockKeys.DSTCONFIG, config.ToString())
        End If

    End Sub

#End Region

End Class

''' <summary>
''' Both flags default to True, so a fresh instance gives both NTP and IRIG entries.
''' </summary>
Public Class ClockConfigRules
    Public Property HasIRIG As Boolean = True
    Public Property HasNTP As Boolean = True
End Class
