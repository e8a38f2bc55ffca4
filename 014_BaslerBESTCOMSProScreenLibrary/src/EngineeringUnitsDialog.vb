' A modal dialog for editing how a value is displayed: either a number-base choice or engineering
' units (unit text, offset, scale factor and precision). One ShowDialog overload edits a
' standalone EngineeringUnits object. The other edits a block port's settings under a given
' configuration. Each overload stores its target in _engUnits or _port. OK_Button_Click checks
' those fields to decide where to write, and both overloads fill the controls through
' InitializeDisplay. Toggling chkDisplayUnits switches between editing the unit fields and
' choosing a base from the list.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

Public Class EngineeringUnitsDialog

    Private _app As MainLibrary.IApplication
    ''' <summary>
    ''' Set only by the port overload; it selects which configuration's display base and units are
    ''' read and written.
    ''' </summary>
    Private _config As ConfigType
    Private _isEditable As Boolean = False

#Region " Properties "
    '''<summary>
    '''<para>Get: The NumberBaseType of the display base.</para>
    '''<para>Set: N/A</para>
    '''</summary>
    ''' <value>NumberBaseType</value>
    ''' <returns>NumberBaseType</returns>
    Public ReadOnly Property DefaultDisplay As NumberBaseType
        Get
            ' When unchecked, the list index is turned back into a base by adding 1, so index 2
            ' returns 3.
            If chkDisplayUnits.Checked Then
                Return NumberBaseType.Unit
            Else
                Return CShort(uiDefaultDisplay.SelectedIndex + 1)
            End If

        End Get
    End Property

#End Region

#Region "Form Functions"
    ''' <summary>
    ''' Initialize the form for editing Constants found in Block Parameters
    ''' </summary>
    ''' <returns>Cancel or OK</returns>
    Public Overloads Function ShowDialog(ByVal app As MainLibrary.IApplication, ByVal numberBase As NumberBaseType, ByVal engUnits As EngineeringUnits, Optional ByVal overRideReadOnly As Boolean = False) As DialogResult
        _app = app
        _engUnits = engUnits
        ' Only security level 2 or above allows editing.
        _isEditable = _app.SecurityLevel > 1

        ' Only this overload can force the groups enabled regardless of security level.
        uiDisplayTypeGroup.Enabled = _isEditable Or overRideReadOnly
        uiEngineerUnitsGroup.Enabled = _isEditable Or overRideReadOnly

        ' The Shown handler sees this collapsed panel and shrinks the form's height.
        SplitContainer1.Panel1Collapsed = True

        ' The checkbox is set before InitializeDisplay. CheckedChanged fires only if the value
        ' actually changes.
        If numberBase = NumberBaseType.Unit Then
            chkDisplayUnits.Checked = True
        Else
            chkDisplayUnits.Checked = False
        End If

        ' A Unit base reaches InitializeDisplay's Case Else, which disables the list and clears
        ' its selection.
        InitializeDisplay(numberBase, _engUnits)


        Return MyBase.ShowDialog()

    End Function

    ''' <summary>
    ''' Initialize the form for editing Input/Output ports found in the Logic Diagram
    ''' </summary>
    ''' <returns>Cancel or OK</returns>
    Public Overloads Function ShowDialog(ByVal app As MainLibrary.IApplication, ByVal blockName As String, ByVal port As ccTool.App.IBlockIO, ByVal config As ConfigType) As DialogResult
        'Check the security level
        _app = app
        _config = config
        _isEditable = _app.SecurityLevel > 1

        uiDisplayTypeGroup.Enabled = _isEditable
        uiEngineerUnitsGroup.Enabled = _isEditable

        'Initialize the form
        lblBlock.Text &= vbTab & blockName
        ' A non-null _port makes OK write through UpdateEngUnits instead of _engUnits.
        _port = port
        ' Any other port type leaves lblPort's designer text unchanged.
        Select Case _port.Type
            Case PortType._Input, PortType.InputString
                lblPort.Text = String.Format(MLString.ml_string(1004, "Input: {0}{1}"), vbTab, _port.Name)
            Case PortType._Output
                lblPort.Text = String.Format(MLString.ml_string(1005, "Output: {0}{1}"), vbTab, _port.Name)
        End Select

        ' The checkbox follows the configuration's display base, while the list below shows the
        ' port's default base.
        chkDisplayUnits.Checked = (_port.get_DisplayBase(_config) = NumberBaseType.Unit)

        InitializeDisplay(_port.DefaultDisplayBase, _port.get_EngineerUnits(_config))

        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Initializes the form with the constants values
    ''' </summary>
    Private Sub InitializeDisplay(ByVal numberBase As NumberBaseType, ByVal engUnits As EngineeringUnits)
        ' List order is Fractional 0, Decimal 1, Integer 2, ScientificNotation 3. Any other base,
        ' including Unit, forces unit mode with no list selection.
        Select Case numberBase
            Case NumberBaseType.Integer
                uiDefaultDisplay.SelectedIndex = 2
            Case NumberBaseType.ScientificNotation
                uiDefaultDisplay.SelectedIndex = 3
            Case NumberBaseType.Fractional
                uiDefaultDisplay.SelectedIndex = 0
            Case NumberBaseType.Decimal
                uiDefaultDisplay.SelectedIndex = 1
            Case Else
                uiDefaultDisplay.Enabled = False
                chkDisplayUnits.Checked = True
                uiDefaultDisplay.SelectedIndex = -1
        End Select

        With engUnits
            txtUnitsText.Text = .StringUnits
            txtOffset.Text = .Offset
            txtScaleFactor.Text = .ScaleFactor
            txtPrecision.Text = .Precision
        End With
    End Sub

    ''' <summary>
    ''' Commit the changes on OK_Button
    ''' </summary>
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' Only cast and overflow errors from the text conversions are caught. Any other exception
        ' propagates out of the handler.
        Try
            ' A port takes precedence. If neither target is set, nothing is written, but the
            ' dialog still closes with OK.
            If _port IsNot Nothing Then
                UpdateEngUnits()
            ElseIf _engUnits IsNot Nothing Then
                ' CInt rounds to even, so "2.5" stores 2; text that is not numeric, or a Precision
                ' outside 0–255, is reported and the dialog stays open.
                Dim offset As Integer = CInt(txtOffset.Text)
                Dim precision As Byte = CByte(txtPrecision.Text)
                Dim scaleFactor As Single = CSng(txtScaleFactor.Text)
                _engUnits.Offset = offset
                _engUnits.Precision = precision
                _engUnits.ScaleFactor = scaleFactor
                _engUnits.StringUnits = txtUnitsText.Text
            End If
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show(Me, ex.Message)
            ' Returning here leaves DialogResult unset, so the user can correct the entry.
            Return
        End Try

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clean up the form on Cancel_Button
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region " Ports "
    '''<summary>
    '''The BlockIO port we are dealing with
    '''</summary>
    Private _port As ccTool.App.IBlockIO

    '''<summary>
    '''Copy settings to the constant object
    '''</summary>
    Private Sub UpdateEngUnits()
        ' All three fields are converted before the port is touched, so one bad entry aborts with
        ' no partial update.
        Dim offset As Integer = CInt(txtOffset.Text)
        Dim precision As Byte = CByte(txtPrecision.Text)
        Dim scaleFactor As Single = CSng(txtScaleFactor.Text)

        ' The default base is stored even in unit mode. With the list cleared (index -1), this
        ' stores 0.
        _port.DefaultDisplayBase = CShort(uiDefaultDisplay.SelectedIndex + 1)

        If chkDisplayUnits.Checked Then
            _port.set_DisplayBase(_config, NumberBaseType.Unit)
        Else
            ' In base mode, the configuration's display base copies the default just stored.
            _port.set_DisplayBase(_config, _port.DefaultDisplayBase)
        End If

        ' The units object returned for this configuration is modified in place.
        With _port.get_EngineerUnits(_config)
            .Offset = offset
            .Precision = precision
            .ScaleFactor = scaleFactor
            .StringUnits = txtUnitsText.Text
        End With

    End Sub

    '''<summary>
    '''Set the state of engineering units group box
    '''</summary>
    Private Sub chkDisplayUnits_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayUnits.CheckedChanged
        ' Checked means units are edited and the base list is locked.
        Dim enable As Boolean = chkDisplayUnits.Checked

        txtUnitsText.Enabled = enable
        txtOffset.Enabled = enable
        txtScaleFactor.Enabled = enable
        txtPrecision.Enabled = enable

        uiDefaultDisplay.Enabled = Not (enable)
        ' Unchecking with no selection picks index 0, so later reads give base 1 rather than 0.
        If Not enable AndAlso uiDefaultDisplay.SelectedIndex < 0 Then
            uiDefaultDisplay.SelectedIndex = 0
        End If

    End Sub
#End Region

#Region " Constants "
    '''<summary>
    '''The Constant object we are dealing with
    '''</summary>
    Private _engUnits As ccTool.App.EngineeringUnits

#End Region

    Private Sub EngineeringUnitsDialog_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        If Me.SplitContainer1.Panel1Collapsed Then
            ' Only the height changes. It is set to the button group's bottom plus its vertical
            ' margins plus 40, e.g. Top 200, Height 40 and margins 3 and 3 give 286.
            Me.SetBounds(0, 0, 0, Me.uiButtonGroup.Top + Me.uiButtonGroup.Height + uiButtonGroup.Margin.Top + uiButtonGroup.Margin.Bottom + 40, Windows.Forms.BoundsSpecified.Height)
        End If
    End Sub
End Class
