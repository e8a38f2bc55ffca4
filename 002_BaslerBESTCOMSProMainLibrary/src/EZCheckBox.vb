' Wraps a single check box (uiCheck) as a settings control that exchanges its state with the
' settings framework as strings. Values from the framework arrive through DXSetValue, which sets
' the box while _ignoreCheckedChanged keeps the change handler quiet. User clicks reach
' uiCheck_CheckedChanged, which calls SaveValue to validate and pass "1" or "0" to fnValChanged.
' DXEventInitComplete applies the default value and caption once the form's initial binding is
' done.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports Basler.BESTCOMSPro.Utilities

Public Class EZCheckBox
    Inherits EZSettingsControl

    Private _caption As String = String.Empty
    Private _checked As Boolean = False
    ''' <summary>
    ''' Set only while DXSetValue writes to uiCheck, so the CheckedChanged that write raises is not
    ''' treated as a user edit and saved back.
    ''' </summary>
    Private _ignoreCheckedChanged As Boolean = False

    Public Overrides Sub DXSetValue(ByVal val As String, Optional ByVal context As String = "")
        Try
            _ignoreCheckedChanged = True

            ' A null or empty value shows the indeterminate state rather than unchecked, since
            ' there is nothing to interpret.
            If String.IsNullOrEmpty(val) Then
                uiCheck.CheckState = Windows.Forms.CheckState.Indeterminate

                If ShowWarningIfBlank = True Then
                    Me.AutoSize = False
                    ShowWarning(uiCheck, WarningIfBlankMsg)
                End If
            Else
                Me.AutoSize = True
                ShowWarning(uiCheck, String.Empty)

                ' val is converted from string to Boolean by the VB runtime, so "True"/"False" or
                ' numeric text such as "1"/"0" work; any other text throws, is logged by the Catch
                ' below, and leaves the check state unchanged.
                uiCheck.CheckState = IIf(val, CheckState.Checked, CheckState.Unchecked)
            End If
        Catch ae As System.Exception
            EventUtils.AddException(ae)
        End Try
        ' Reset outside the Try, after the Catch has handled any failure, so later user clicks are
        ' saved again.
        _ignoreCheckedChanged = False
    End Sub

    Public Overrides Sub DXReadOnly(ByVal ro As Boolean)
        MyBase.DXReadOnly(ro)
        uiCheck.Enabled = Not ro
    End Sub


    ''' <summary>
    ''' Called when the Settings Form has completed the initial data bind, it allows a settings control
    ''' to override it's normal default value updating.
    ''' </summary>
    Public Overrides Sub DXEventInitComplete()
        MyBase.DXEventInitComplete()

        If Prop_DefaultValue Is Nothing = False Then
            ' Goes through the Checked setter, which writes uiCheck and so can raise
            ' CheckedChanged and save the default if CanSave allows.
            Checked = CType(Prop_DefaultValue, Boolean)
        End If

        If Prop_TextDecoration IsNot Nothing Then
            If Prop_TextDecoration.Initialized Then
                Caption = Prop_TextDecoration.Caption
            End If
        End If
    End Sub

    Public Function SaveValue() As Boolean
        If CanSave() = True Then
            Dim ErrMsg As String = String.Empty
            ' A failed custom validation shows the error on the box and skips the save, leaving
            ' the new check state on screen unsaved.
            If ValidateDataCustom(Me, ErrMsg) = False Then
                ShowError(uiCheck, ErrMsg)
                Return False
            End If
            ShowError(uiCheck, String.Empty)
            ' 1 or 0, the number a numeric port takes (a logic port's UpdateBoolean reads it too).
            fnValChanged.Invoke(IIf(uiCheck.Checked, "1", "0"), Me)
            EvtDataSaved()
        End If
    End Function

#Region "InputControlHandlers"
    Private Sub uiCheck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiCheck.KeyDown
        ProcessKeyDown(sender, e)
    End Sub

    Private Sub uiCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCheck.CheckedChanged
        If _ignoreCheckedChanged = False Then
            SaveValue()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Controls the appearance of the checkbox
    ''' </summary>
	<Description("Controls the appearance of the checkbox"), _
     Category("EZProperties"), _
     Localizable(False), _
    DefaultValue(Windows.Forms.Appearance.Normal)> _
    Public Property Appearance() As Windows.Forms.Appearance
        Get
            Return uiCheck.Appearance
        End Get
        Set(ByVal value As Windows.Forms.Appearance)
            uiCheck.Appearance = value
        End Set
    End Property

    ''' <summary>
    ''' Checked
    ''' </summary>
	<Description("Checked"), _
     Category("EZProperties"), _
     Localizable(False), _
     DefaultValue(False)> _
    Public Property Checked() As Boolean
        Get
            Return _checked
        End Get
        Set(ByVal value As Boolean)
            ' uiCheck is written before _checked, so a CheckedChanged handler runs while _checked
            ' still holds the old value.
            uiCheck.Checked = value
            _checked = value
        End Set
    End Property

    ''' <summary>
    ''' Caption
    ''' </summary>
	<Description("Caption"), _
     Category("EZProperties"), _
     Localizable(True), _
     DefaultValue("")> _
    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            uiCheck.Text = value
            _caption = value
        End Set
    End Property

End Class
