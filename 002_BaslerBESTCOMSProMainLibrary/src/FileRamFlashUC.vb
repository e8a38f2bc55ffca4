Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Tracks the File, RAM or Flash choice in _currentConfig. EvtStateChanged is raised only for user
''' clicks that change that choice, never for changes made from code.
''' </summary>
Public Class FileRamFlashUC

#Region "Enums"

    Public Enum FileRamFlashLayout
        Column
        Row
        Horizontal = Row
        Vertical = Column
        ButtonsRight = Row
        ViewLayout = Column
    End Enum

#End Region


#Region "Events"

    ''' <summary>
    ''' User has changed state
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="cfgType"></param>
    ''' <remarks></remarks>
    Public Event EvtStateChanged(ByVal Sender As Object, ByVal cfgType As ConfigType)

#End Region

#Region "Private Members"
    Private _currentConfig As ConfigType = ConfigType.Undefined
    ''' <summary>
    ''' Starts True, so clicks are ignored until ClearValues, UpdateAvailableState or a completed
    ''' SetState clears it.
    ''' </summary>
    Private _IgnoreCheckedChanged As Boolean = True
#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets or Sets the from or to layout (can be used for printing)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Orientation() As FileRamFlashLayout
        Get
            ' Only LeftToRight reads as Row. TopDown and any other flow direction read as Column.
            If uiRadioGrp.FlowDirection = FlowDirection.LeftToRight Then
                Return FileRamFlashLayout.Row
            Else
                Return FileRamFlashLayout.Column
            End If
        End Get
        Set(ByVal value As FileRamFlashLayout)
            If value = FileRamFlashLayout.Column Then
                uiRadioGrp.FlowDirection = FlowDirection.TopDown
            Else
                uiRadioGrp.FlowDirection = FlowDirection.LeftToRight
            End If
        End Set
    End Property

    Private Property IgnoreCheckedChanged() As Boolean
        Get
            Return _IgnoreCheckedChanged
        End Get
        Set(ByVal value As Boolean)
            _IgnoreCheckedChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the Config Type for this config.
    ''' </summary>
    ''' <value>config type</value>
    ''' <returns>config type based on the checked radio button.  Else -1 (invalid)</returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ConfigurationType() As ConfigType
        Get
            If uiRBFile.Checked Then
                Return ConfigType.FileCfg
            ElseIf uiRBRam.Checked Then
                Return ConfigType.RamCfg
            ElseIf uiRBFlash.Checked Then
                Return ConfigType.FlashCfg
            Else
                ' When no button is checked this returns -1, not ConfigType.Undefined, so callers
                ' must test for -1.
                Return -1
            End If
        End Get
        Set(ByVal value As ConfigType)
            SetState(value)
        End Set
    End Property

#End Region


#Region "Methods"


    ''' <summary>
    ''' Clears all the values and unchecks the controls
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearValues()
        ' Setting Checked from code does not raise Click, and the flag also keeps the handlers
        ' out. Clearing _currentConfig means the next click on any button raises EvtStateChanged.
        IgnoreCheckedChanged = True
        uiRBRam.Checked = False
        uiRBFile.Checked = False
        uiRBFlash.Checked = False
        IgnoreCheckedChanged = False
        _currentConfig = ConfigType.Undefined
    End Sub

    ''' <summary>
    ''' Gets the enabled states of the controls
    ''' </summary>
    ''' <param name="fileEnabled">file radio button enabled state</param>
    ''' <param name="ramEnabled">ram radio button enabled state</param>
    ''' <param name="flashEnabled">flash radio button enabled state</param>
    ''' <remarks></remarks>
    Public Sub GetEnabledStates(ByRef fileEnabled As Boolean, ByRef ramEnabled As Boolean, ByRef flashEnabled As Boolean)
        ' Same argument order as UpdateAvailableState, so the values read here can be passed back
        ' to it.
        fileEnabled = uiRBFile.Enabled
        ramEnabled = uiRBRam.Enabled
        flashEnabled = uiRBFlash.Enabled
    End Sub

    ''' <summary>
    ''' sets the enabled states of the radio buttons based upon the theState
    ''' </summary>
    ''' <param name="enableFile">file radio button enabled state</param>
    ''' <param name="enableRAM">ram radio button enabled state</param>
    ''' <param name="enableFlash">flash radio button enabled state</param>
    ''' <remarks></remarks>
    Public Sub UpdateAvailableState(ByVal enableFile As Boolean, ByVal enableRAM As Boolean, ByVal enableFlash As Boolean)
        Try
            IgnoreCheckedChanged = True
            ' Only buttons whose enabled state actually changes are touched. A button that is
            ' unchanged keeps its checked state.
            If enableFile <> uiRBFile.Enabled Then
                Dim CurrentState As Boolean = uiRBFile.Checked
                uiRBFile.Enabled = enableFile
                ' A checked button that becomes enabled is recorded as the current choice.
                If enableFile And CurrentState Then
                    uiRBFile.Checked = True
                    IgnoreCheckedChanged = False
                    _currentConfig = ConfigType.FileCfg
                ElseIf (Not enableFile) And CurrentState Then
                    uiRBFile.Checked = False
                Else
                    'Do nothing- covered in conditions above
                End If
            End If

            If enableRAM <> uiRBRam.Enabled Then
                Dim CurrentState As Boolean = uiRBRam.Checked
                uiRBRam.Enabled = enableRAM
                If enableRAM And CurrentState Then
                    uiRBRam.Checked = True
                    IgnoreCheckedChanged = False
                    _currentConfig = ConfigType.RamCfg
                ElseIf (Not enableRAM) And CurrentState Then
                    uiRBRam.Checked = False
                Else
                    'Do nothing- covered in conditions above
                End If
            End If

            If enableFlash <> uiRBFlash.Enabled Then
                Dim CurrentState As Boolean = uiRBFlash.Checked
                uiRBFlash.Enabled = enableFlash
                If enableFlash And CurrentState Then
                    uiRBFlash.Checked = True
                    IgnoreCheckedChanged = False
                    _currentConfig = ConfigType.FlashCfg
                ElseIf (Not enableFlash) And CurrentState Then
                    uiRBFlash.Checked = False
                Else
                    'Do nothing- covered in conditions above
                End If
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        Finally
            IgnoreCheckedChanged = False
        End Try
    End Sub

    ''' <summary>
    ''' Determines if a radio button is selected.  Utility usually for user messages.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsConfigSelected() As Boolean
        ' True when any of the three buttons is checked, enabled or not.
        Return CBool(uiRBFile.Checked) Or CBool(uiRBRam.Checked) Or CBool(uiRBFlash.Checked)
    End Function

    ''' <summary>
    ''' Set the state of the first available radio button to True
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectFirstAvailableConfig()
        ' Checks the first enabled button in the order File, RAM, Flash. Setting Checked raises no
        ' Click, so _currentConfig is not updated and no event is raised. If all three are
        ' disabled, nothing changes.
        If uiRBFile.Enabled Then
            uiRBFile.Checked = True
        ElseIf uiRBRam.Enabled Then
            uiRBRam.Checked = True
        ElseIf uiRBFlash.Enabled Then
            uiRBFlash.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The Flash option is read only.  This helps determine if this object is editable.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AreControlsEditable() As Boolean
        ' Flash counts as read only. With nothing checked, the controls are also not editable.
        If uiRBFlash.Checked Then
            Return False
        Else
            Return CBool(uiRBFile.Checked) Or CBool(uiRBRam.Checked)
        End If
    End Function

    Private Sub SetState(ByVal cfg As ConfigType)
        Try

            ' Asking for the choice that is already checked changes nothing and records nothing.
            Select Case cfg
                Case ConfigType.FileCfg
                    If uiRBFile.Checked Then Return
                Case ConfigType.RamCfg
                    If uiRBRam.Checked Then Return
                Case ConfigType.FlashCfg
                    If uiRBFlash.Checked Then Return
            End Select

            ' All three buttons are unchecked first. If the requested button is disabled, or cfg
            ' is Undefined or unknown, none stays checked and _currentConfig keeps its previous
            ' value.
            IgnoreCheckedChanged = True
            Me.uiRBFile.Checked = False
            Me.uiRBRam.Checked = False
            Me.uiRBFlash.Checked = False

            Select Case cfg
                Case ConfigType.FileCfg
                    If uiRBFile.Enabled Then
                        Me.uiRBFile.Checked = True
                        _currentConfig = cfg
                    End If
                Case ConfigType.RamCfg
                    If uiRBRam.Enabled Then
                        Me.uiRBRam.Checked = True
                        _currentConfig = cfg
                    End If
                Case ConfigType.FlashCfg
                    If uiRBFlash.Enabled Then
                        Me.uiRBFlash.Checked = True
                        _currentConfig = cfg
                    End If
            End Select
            IgnoreCheckedChanged = False
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

#End Region

#Region "Event handlers"

    Private Sub uiRBFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRBFile.Click
        If IgnoreCheckedChanged Then Exit Sub
        ' Clicking the button that is already current raises nothing. The sender passed on is the
        ' radio button, not this control.
        If Not _currentConfig = ConfigType.FileCfg AndAlso uiRBFile.Checked Then
            _currentConfig = ConfigType.FileCfg
            RaiseEvent EvtStateChanged(uiRBFile, ConfigType.FileCfg)
        End If
    End Sub


    Private Sub uiRBRam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRBRam.Click
        If IgnoreCheckedChanged Then Exit Sub
        If Not _currentConfig = ConfigType.RamCfg AndAlso uiRBRam.Checked Then
            _currentConfig = ConfigType.RamCfg
            RaiseEvent EvtStateChanged(uiRBRam, ConfigType.RamCfg)
        End If
    End Sub


    Private Sub uiRBFlash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRBFlash.Click
        If IgnoreCheckedChanged = True Then Exit Sub
        If Not _currentConfig = ConfigType.FlashCfg AndAlso uiRBFlash.Checked Then
            _currentConfig = ConfigType.FlashCfg
            RaiseEvent EvtStateChanged(uiRBFlash, ConfigType.FlashCfg)
        End If
    End Sub

#End Region

End Class
