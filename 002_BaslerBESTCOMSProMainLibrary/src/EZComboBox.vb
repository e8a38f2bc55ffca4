' Wraps a drop-down list (uiList) whose items are DB_NameDataPair entries: Name is shown, Data is
' the value exchanged with the settings framework. Values come in through DXSetValue or the Text
' setter and select the item whose Data matches; a user-committed selection marks the control
' dirty, and SaveData validates and hands the selected Data to fnValChanged. When DropDownStyle is
' DropDown the control counts as editable, and the typed text replaces item lookup throughout. An
' optional Mask ANDs integer data on both lookup and read, and _valid records whether the last
' lookup or validation succeeded.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities

Public Class EZComboBox
    Inherits EZSettingsControl

    'special events
    Public Event ComboBoxControlSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private _Text As String
    ''' <summary>
    ''' Set by a committed user selection and cleared after a successful save; SaveData does nothing
    ''' while it is False, so a save on Validated only happens if a committed selection is still
    ''' unsaved.
    ''' </summary>
    Private IsDirty As Boolean = False
    ''' <summary>
    ''' -1 disables masking; any value &gt;= 0 is ANDed with item data as integers.
    ''' </summary>
    Private _mask As Integer = -1
    Private _valid As Boolean = False

    Public Overrides Sub DXSetValue(ByVal val As String, Optional ByVal context As String = "")
        ' With the blank warning enabled, an empty value only shows the warning and leaves the
        ' current selection untouched.
        If ShowWarningIfBlank = True AndAlso String.IsNullOrEmpty(val) Then
            ShowWarning(uiList, WarningIfBlankMsg)
            Exit Sub
        End If
        ShowWarning(uiList, String.Empty)

        SetListData(val)
    End Sub

    ''' <summary>
    ''' This is a mechanism that is used to communicate with dynamic EZControls and is specific to each interface
    ''' it defines two arguement, the propid must be an integer and the val may be of any type (castable)
    ''' </summary>
    Public Overrides Sub DXApplyProperty(ByVal propid As Integer, ByVal val As Object)
        MyBase.DXApplyProperty(propid, val)
        Select Case propid
            Case EZSettingProperties.EZPROP_DEFAULTVALUE
                Text = CType(val, String)
            ' A DropDown style is what IsEditable tests, switching every get and set to use the
            ' typed text instead of item lookup.
            Case DXBindingPropertyTypeEnum.Editable ' editable combobox
                Me.uiList.DropDownStyle = ComboBoxStyle.DropDown

            ' Items are bound as the data source, so uiList.Items holds the DB_NameDataPair
            ' objects that the casts in this class rely on.
            Case EZSettingProperties.EZPROP_ENUMVALUES
                uiList.DisplayMember = "Name"
                uiList.ValueMember = "Data"
                uiList.DataSource = CType(val, List(Of DB_NameDataPair))

            Case EZSettingProperties.EZPROP_TEXTDECORATION  'TextDecoration
                Caption = Prop_TextDecoration.Caption

            Case 4  'comment
        End Select
    End Sub

    Public Overrides Sub DXReadOnly(ByVal ro As Boolean)
        MyBase.DXReadOnly(ro)
        uiList.Enabled = Not ro
    End Sub

    Public Function GetSelectedData() As String
        Try
            If IsEditable() = True Then
                Return uiList.Text
            Else
                If uiList.SelectedIndex <> -1 Then
                    Try
                        ' Example: Mask 3 and item Data "6" give 6 And 3 = 2, returned as "2";
                        ' Data that is not an integer makes CInt throw and "0" is returned
                        ' instead.
                        Dim ret As String = (CType(uiList.SelectedItem, DB_NameDataPair)).Data
                        If Mask >= 0 Then
                            ret = (CInt(ret) And Mask).ToString
                        End If
                        Return ret
                    Catch ex As Exception
                        Return 0.ToString
                    End Try
                End If
                ' No selection gives an empty string.
                Return String.Empty
            End If
        Catch ex As Exception
        End Try

        Return String.Empty
    End Function

    Protected Function GetSelectedName() As String
        Try
            If IsEditable() = True Then
                Return uiList.Text
            Else
                If uiList.SelectedIndex <> -1 Then
                    Return (CType(uiList.SelectedItem, DB_NameDataPair)).Name
                End If
                Return String.Empty
            End If
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

    Protected Function GetItemName(ByVal i As Integer) As String
        If IsEditable() = True Then
            Return String.Empty
        Else
            ' i must be a valid item index; in editable mode no name is returned.
            Return (CType(uiList.Items(i), DB_NameDataPair)).Name
        End If
    End Function

    Protected Function GetItemData(ByVal i As Integer) As String
        If IsEditable() = True Then
            ' In editable mode the typed text is returned for any index.
            Return uiList.Text
        Else
            If Mask >= 0 Then
                Return (CInt((CType(uiList.Items(i), DB_NameDataPair)).Data) And Mask).ToString
            End If
            Return (CType(uiList.Items(i), DB_NameDataPair)).Data
        End If
    End Function

    Protected Sub SetListText(ByVal val As String)
        If IsEditable() = True Then
            uiList.Text = val
        Else
            SetListNameValue(val)
        End If
    End Sub

    Protected Sub SetListData(ByVal val As String)
        If IsEditable() = True Then
            uiList.Text = val
        Else
            SetListDataValue(val)
        End If
    End Sub


    Private Sub SetListNameValue(ByVal val As String)
        Dim i As Integer = 0
        For Each itm As DB_NameDataPair In uiList.Items
            ' The match ignores case and surrounding spaces; items with an empty Name are skipped,
            ' and no match leaves the selection as it was.
            If itm.Name.ToLower <> String.Empty AndAlso itm.Name.ToLower.Trim = val.ToLower.Trim Then
                uiList.SelectedIndex = i
                Exit Sub
            End If
            i += 1
        Next
    End Sub

    Private Sub SetListDataValue(ByVal val As String)
        _valid = False
        If val Is Nothing Then val = String.Empty
        If String.IsNullOrEmpty(val) = False Then
            Try
                ' The incoming value is masked the same way as read values, so raw "6" with Mask 3
                ' selects the item whose Data is "2"; if val is not an integer the error is logged
                ' and the unmasked text is used.
                If Mask >= 0 Then
                    Dim i As Integer = CInt(val) And Mask
                    val = i.ToString
                End If
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, False)
            End Try
        End If
        Dim j As Integer = 0
        For Each itm As DB_NameDataPair In uiList.Items
            ' Items with empty Data never match, so an empty val selects nothing and leaves _valid
            ' False.
            If itm.Data.ToLower <> String.Empty AndAlso itm.Data.ToLower.Trim = val.ToLower.Trim Then
                uiList.SelectedIndex = j
                _valid = True
                Exit Sub
            End If
            j += 1
        Next
    End Sub

    Private Function IsEditable() As Boolean
        Return uiList.DropDownStyle = ComboBoxStyle.DropDown
    End Function

    Private Function SaveData() As Boolean
        Try
            If CanSave() = False Then Exit Function

            If fnValChanged Is Nothing Then Exit Function
            If IsDirty = False Then Exit Function

            Dim ErrMsg As String = String.Empty
            If ValidateDataCustom(Me, ErrMsg) = False Then
                ShowError(uiList, ErrMsg)
                Return False
            End If

            ' A ValidateData failure exits without clearing IsDirty, so a later Validated event
            ' tries the save again.
            If ValidateData() = False Then Exit Function
            ClearError(uiList)
            If IsEditable() = True Then
                fnValChanged.Invoke(uiList.Text, Me)
            Else
                ' The selected item's Data is passed unmasked here, unlike in GetSelectedData.
                Dim strData As String = CType(uiList.SelectedItem, DB_NameDataPair).Data
                fnValChanged.Invoke(strData, Me)
            End If

            _Text = uiList.Text
            IsDirty = False

            EvtDataSaved()
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Function

    Private Function ValidateData() As Boolean
        _valid = False
        ' A blank selection with the warning enabled falls through to the function's default
        ' return of False, which makes uiList_Validating cancel and keeps focus on the list.
        If (ShowWarningIfBlank = True) AndAlso (uiList.SelectedIndex = -1) Then
            ShowWarning(uiList, WarningIfBlankMsg)
        Else
            ShowWarning(uiList, String.Empty)

            Dim ErrMsg As String = String.Empty
            ' No numeric range means any selection is valid.
            If Prop_NumericRange Is Nothing Then
                _valid = True
                Return _valid
            End If
            'number range is a standard property for the ezcontrol
            If Prop_NumericRange.Validate(uiList.Text, ErrMsg) = False Then
                ShowError(uiList, ErrMsg)
                Return _valid
            Else
                ClearError(uiList)
                _valid = True
                Return _valid
            End If
        End If

    End Function

#Region "UserInputHandlers"
    Private Sub uiList_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiList.SelectionChangeCommitted
        ' SelectionChangeCommitted fires only for user changes; changes made before the initial
        ' data update completes are not saved, but the public event is raised either way.
        If InitControlDataUpdateComplete Then
            IsDirty = True
            SaveData()
        End If
        RaiseEvent ComboBoxControlSelectedIndexChanged(sender, e)
    End Sub

    Private Sub uiList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uiList.KeyDown
        ProcessKeyDown(sender, e)
    End Sub

    Private Sub uiList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles uiList.KeyPress
        ProcessKeyPress(e)
    End Sub

    Private Sub uiList_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uiList.Validating
        If ValidateData() = False Then
            ' Cancelling keeps focus in the list until the selection passes ValidateData.
            e.Cancel = True
        End If
    End Sub

    Private Sub uiList_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiList.Validated
        SaveData()
    End Sub
#End Region

#Region "properties"
    ''' <summary>'Enabled
    ''' </summary>
    <Localizable(False)> _
    <Browsable(False)> _
    Public Property ComboBoxControlEnable() As Boolean
        Get
            Return uiList.Enabled
        End Get
        Set(ByVal value As Boolean)
            uiList.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' Mask is using during get and setting operations (if set to a value i.e. >= 0)
    ''' </summary>
    <Description("Mask is using during get and setting operations (if set to a value i.e. >= 0)"), _
     Category("EZProperties"), _
     DefaultValue(-1), _
    Browsable(True), _
     Localizable(True)> _
    Public Property Mask() As Integer
        Get
            Return _mask
        End Get
        Set(ByVal value As Integer)
            _mask = value
        End Set
    End Property

    ''' <summary>
    ''' Valid
    ''' </summary>
    <Localizable(False), _
     Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Valid() As Boolean
        Get
            Return _valid
        End Get
    End Property

    ''' <summary>
    ''' Text
    ''' </summary>
	<Description("Text"), _
     Category("EZProperties"), _
     Localizable(False), _
     DefaultValue("")> _
    Overrides Property Text() As String
        Get
            ' Text exposes the selected Data (masked), not the displayed Name; setting it selects
            ' by Data.
            Return GetSelectedData()
        End Get
        Set(ByVal value As String)
            SetListData(value)
        End Set
    End Property

    Dim _comboboxwidth As Integer = 0
    <Browsable(True), _
    Category("EZProperties"), _
    DefaultValue(0), _
    Description("Sets the width of the text box, use zero to set the anchor to left, top, right (will use width setting prior to setting it to zero)")> _
    Public Property ComboBoxWidth() As Integer
        Get
            Return _comboboxwidth
        End Get
        Set(ByVal value As Integer)
            ' A nonzero width is fixed with a left/top anchor.
            If value <> 0 Then
                uiList.Anchor = (AnchorStyles.Left Or AnchorStyles.Top)
                _comboboxwidth = value
                uiList.Width = value
            Else
                _comboboxwidth = 0
                ' Zero stretches the list to the control's right edge less its right margin; the
                ' right anchor is added only after resizing, so the list keeps that gap as the
                ' control resizes.
                uiList.Anchor = (AnchorStyles.Left Or AnchorStyles.Top)
                uiList.Width = Me.Width - uiList.Left - uiList.Margin.Right
                uiList.Anchor = (AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right)
            End If
        End Set
    End Property

    Dim _caption As String = String.Empty
    ''' <summary>'caption
    ''' </summary>
	<Browsable(True), _
     Description("Caption"), _
     Category("EZProperties"), _
     Localizable(True), _
     DefaultValue("")> _
    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            uiCaption.Text = value
            _caption = value
        End Set
    End Property

    Dim _showCaption As Boolean = True
    Dim _listTop As Integer = -1
    ''' <summary>'showcaption
    ''' </summary>
	<Browsable(True), _
     Description("Show Caption"), _
     Category("EZProperties"), _
     Localizable(False), _
     DefaultValue(True)> _
    Public Property ShowCaption() As Boolean
        Get
            Return _showCaption
        End Get
        Set(ByVal value As Boolean)
            _showCaption = value

            If _showCaption Then
                uiCaption.Visible = True
                If _listTop >= 0 Then uiList.Top = _listTop
                Height = 54

            Else
                uiCaption.Visible = False
                ' The list's original Top is saved only the first time the caption is hidden.
                ' Example: a list at Top 25 and 21 high moves to Top 1 with the control 23 high;
                ' showing the caption again restores Top 25 and height 54.
                If _listTop < 0 Then _listTop = uiList.Top
                uiList.Top = 1
                Height = uiList.Size.Height + 2
            End If
        End Set
    End Property
#End Region

End Class
