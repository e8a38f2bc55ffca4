''' <summary>
''' Builds radio buttons at runtime inside uiFlow, one for each name-data pair, and names each one
''' with a prefix plus its list index so a button can be mapped back to its pair's Data. The
''' framework supplies the pairs and the default value through DXApplyProperty, and sets the current
''' value through DXSetValue. When the user checks a button, the control marks itself dirty and
''' SaveData passes the Data of the checked button to Fnvalchanged, with the group container as
''' sender. Two flags stop feedback: one while a value is applied from outside, and one while the
''' callback runs.
''' </summary>
Public Class EZRadioButton
    Inherits EZSettingsControl

    ''' <summary>
    ''' Set while DXSetValue checks a button, so the CheckedChanged that follows does not save a
    ''' value that came from outside.
    ''' </summary>
    Private _ignoreRadioButtonChange As Boolean = False
    ''' <summary>
    ''' Set while Fnvalchanged runs, so DXSetValue calls made during the callback are ignored.
    ''' </summary>
    Private _ignoreSetData As Boolean = False
    ''' <summary>
    ''' Buttons are named prefix + index, for example "rb_2", and GetRadioButtonData parses the
    ''' index back out of the name.
    ''' </summary>
    Protected Property RADIOBUTTONNAME As String = "rb_"
    ''' <summary>
    ''' A pair's position in this list is the index used in its button's name.
    ''' </summary>
    Private _ndplst As New List(Of DB_NameDataPair)
    Private _Text As String
    ''' <summary>
    ''' Set when the user checks a button and cleared after a save; SaveData does nothing while it
    ''' is False.
    ''' </summary>
    Private IsDirty As Boolean

    ''' <summary>
    ''' Passed as the sender to Fnvalchanged; EZRadioButtonGroup sets it to itself, and otherwise it
    ''' stays Nothing.
    ''' </summary>
    Private _grpcontainer As Windows.Forms.Control = Nothing
    Private _flowdirection As Windows.Forms.FlowDirection
    ''' <summary>
    ''' A value of -1 or 0 means no column breaks; see CreateRadioButtons.
    ''' </summary>
    Private _rbctrlspercolumn As Integer = -1

#Region "Property"

    <ComponentModel.Browsable(True), ComponentModel.Description("Gets or Sets the default value of the radio button: based on the namedatalist information (data value) "), ComponentModel.Category("EZProperties"), ComponentModel.Localizable(False), ComponentModel.DefaultValue("")>
    Public Property DefaultValue As String
        Get
            ' Returns the Data of the checked button, or an empty string if no button is checked.
            ' The setter does not raise _ignoreRadioButtonChange, so a change made through it can
            ' trigger a save once initialization is complete.
            Dim ctrl As Windows.Forms.RadioButton = GetSelectedRadioButtonControl()
            If ctrl IsNot Nothing Then
                Return GetRadioButtonData(ctrl)
            End If
            Return String.Empty
        End Get
        Set(value As String)
            SetRadioButtonData(value)
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.Description("Sets the flow direction of the radio button (same as a flow panel layout"), ComponentModel.Category("EZProperties"), ComponentModel.Localizable(False)>
    Public Property RadioFlowDirection As Windows.Forms.FlowDirection
        Get
            Return _flowdirection
        End Get
        Set(value As Windows.Forms.FlowDirection)
            uiFlow.FlowDirection = value
            _flowdirection = value
        End Set
    End Property

    <ComponentModel.Browsable(True), ComponentModel.Description("Sets the number of radio buttons per column"), ComponentModel.Category("EZProperties"), ComponentModel.Localizable(False), System.ComponentModel.DefaultValue(-1)>
    Public Property RadioControlsPerColumn As Integer
        Get
            Return _rbctrlspercolumn
        End Get
        Set(value As Integer)
            ' The new value only affects buttons created later by CreateRadioButtons; existing
            ' buttons keep their breaks.
            _rbctrlspercolumn = value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False)>
    Friend Property GroupContainer As Windows.Forms.Control
        Get
            Return _grpcontainer
        End Get
        Set(value As Windows.Forms.Control)
            _grpcontainer = value
        End Set
    End Property


#End Region


#Region "Events"

    ''' <summary>
    ''' Detaches CheckedChanged from the generated buttons so they stop saving.
    ''' </summary>
    Public Sub RBDestroy()
        For Each ctrl As Windows.Forms.RadioButton In uiFlow.Controls
            RemoveHandler ctrl.CheckedChanged, AddressOf uiRBControl_CheckedChanged
        Next
    End Sub

    Public Overrides Sub DXSetValue(val As String, Optional ByVal context As String = "")
        If _ignoreSetData = False Then
            _ignoreRadioButtonChange = True
            SetRadioButtonData(val)
            _ignoreRadioButtonChange = False
        End If
    End Sub

    Public Overrides Sub DXApplyProperty(propid As Integer, val As Object)
        MyBase.DXApplyProperty(propid, val)

        Select Case propid
            Case EZSettingProperties.EZPROP_ENUMVALUES  'DB_NameDataPairList
                ' Each new list rebuilds every button, so the previous checked state is lost until
                ' a value is applied again.
                _ndplst = val
                CreateRadioButtons()

            Case EZSettingProperties.EZPROP_DEFAULTVALUE
                DefaultValue = val

        End Select
    End Sub

    Public Overrides Sub DXReadOnly(ro As Boolean)
        MyBase.DXReadOnly(ro)
        ' Disabling the whole control also blocks the user from changing the choice.
        Enabled = Not (ro)
    End Sub

    Public Function GetSelectedData() As String
        Try
            Dim rb = GetSelectedRadioButtonControl()
            If rb IsNot Nothing Then
                Return GetRadioButtonData(rb)
            End If
        Catch ex As Exception

        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Looks up the button named with index id and returns its pair's Data, or an empty string if
    ''' there is no such button.
    ''' </summary>
    Public Function GetData(id As Integer) As String

        Try
            Dim rb = GetRadioButtonByIndex(id)
            If rb IsNot Nothing Then
                Return GetRadioButtonData(rb)
            End If
        Catch ex As Exception

        End Try

        Return String.Empty

    End Function

#End Region

    Public Function GetRadioButtonByIndex(idx As Integer) As Windows.Forms.RadioButton
        Try
            ' Searches child controls recursively. For an unknown index, Find returns an empty
            ' array, so (0) throws; the exception is caught and Nothing is returned.
            Return uiFlow.Controls.Find(String.Format(RADIOBUTTONNAME & "{0}", idx), True)(0)

        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    Private Function SaveData() As Boolean
        If InitControlDataUpdateComplete Then
            If Fnvalchanged IsNot Nothing Then
                If IsDirty Then
                    If ValidateData() Then
                        Dim txt As String = GetSelectedData()
                        ' The flag is set around the callback because the callback may push the
                        ' same value back through DXSetValue.
                        _ignoreSetData = True

                        Fnvalchanged.Invoke(txt, _grpcontainer)

                        _ignoreSetData = False
                        _Text = txt
                        IsDirty = False

                        ' Raised only after _Text and IsDirty have been updated.
                        EvtDataSaved()
                    End If
                End If
            End If
        End If
    End Function

    Private Function ValidateData() As Boolean

        Dim message As String = String.Empty

        Return True
    End Function

    Private Sub uiList_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        If Not ValidateData() Then
            e.Cancel = True
        End If

    End Sub

    Private Sub uiList_Validated(sender As Object, e As EventArgs)
        SaveData()

    End Sub

    Private Sub uiRBControl_CheckedChanged(sender As Object, e As EventArgs)

        If _ignoreRadioButtonChange = True Then
            Exit Sub
        End If

        ' A switch fires CheckedChanged on both the button that is unchecked and the one that is
        ' checked; only the newly checked button causes a save, so each switch saves once.
        If DirectCast(sender, Windows.Forms.RadioButton).Checked And InitControlDataUpdateComplete = True Then
            IsDirty = True
            SaveData()
        End If
    End Sub

    Private Sub uiRBControl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        MyBase.ProcessKeyDown(sender, e)
    End Sub

    Private Sub CreateRadioButtons()
        Dim fnt As Drawing.Font = uiRBTemplate.Font
        ' Iterates backward because disposing a control removes it from its parent's Controls,
        ' which would shift the indices of a forward loop. The template button is not disposed,
        ' and its font is reused for every new button.
        For i As Integer = uiFlow.Controls.Count - 1 To 0 Step -1
            Dim oldrb As Windows.Forms.RadioButton = TryCast(uiFlow.Controls(i), Windows.Forms.RadioButton)
            If oldrb IsNot Nothing AndAlso oldrb IsNot uiRBTemplate Then
                RemoveHandler oldrb.CheckedChanged, AddressOf uiRBControl_CheckedChanged
                RemoveHandler oldrb.KeyDown, AddressOf uiRBControl_KeyDown
                oldrb.Dispose()
            End If
        Next
        ' Removes whatever is left, including the template, without disposing it, so the new
        ' buttons start at index 0.
        uiFlow.Controls.Clear()
        Dim idx As Integer = 0
        For Each ndp As DB_NameDataPair In _ndplst
            Dim rb As New Windows.Forms.RadioButton
            rb.Name = String.Format(RADIOBUTTONNAME & "{0}", idx)
            rb.Text = ndp.Name
            rb.Visible = True
            AddHandler rb.CheckedChanged, AddressOf uiRBControl_CheckedChanged
            AddHandler rb.KeyDown, AddressOf uiRBControl_KeyDown
            rb.Font = fnt
            uiFlow.Controls.Add(rb)

            If _rbctrlspercolumn > 0 Then
                ' A flow break goes after each button whose position (index + 1) is a
                ' multiple of perColumn. For example, with 3 per column the breaks fall at
                ' index 2 and 5.
                If (idx + 1) Mod _rbctrlspercolumn = 0 Then
                    uiFlow.SetFlowBreak(rb, True)
                End If
            End If

            idx += 1
        Next


    End Sub

    Private Function GetRadioButtonData(ctrlname As String) As String
        Try
            ' Removes the prefix from the name and parses the index; for example "rb_3" gives
            ' _ndplst(3).Data. A name that cannot be parsed or an index out of range returns an
            ' empty string.
            Dim idx As Integer = CInt(ctrlname.Replace(RADIOBUTTONNAME, String.Empty))
            Return _ndplst(idx).Data
        Catch ex As Exception

        End Try

        Return String.Empty
    End Function

    Private Function GetRadioButtonData(ctrl As Windows.Forms.RadioButton) As String
        Return GetRadioButtonData(ctrl.Name)
    End Function


    Private Function GetSelectedRadioButtonControl() As Windows.Forms.RadioButton
        ' Returns the first checked button found, or Nothing if none is checked.
        For Each ctrl As Windows.Forms.RadioButton In uiFlow.Controls
            If ctrl.Checked Then
                Return ctrl
            End If
        Next
        Return Nothing
    End Function

    'This sets the radio button control.
    ' Finds the enumvalue given val
    Private Sub SetRadioButtonData(ByVal val As String)
        ' Checks the button of the first pair whose Data equals val. Radio buttons in the same
        ' panel uncheck one another, and if nothing matches, the current choice stays as it is.
        Dim idx As Integer = 0
        For Each ndp As DB_NameDataPair In _ndplst
            If ndp.Data = val Then
                Dim ctrl = GetRadioButtonByIndex(idx)
                If ctrl IsNot Nothing Then
                    ctrl.Checked = True
                    Exit For
                End If
            End If
            idx += 1
        Next
    End Sub

    Private Sub uiRBTemplate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles uiRBTemplate.KeyDown
        MyBase.ProcessKeyDown(sender, e)
    End Sub


End Class
