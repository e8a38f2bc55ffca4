Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Partial Public Class EZSelectBlockNodeBase
  Inherits EZSettingsControl

  Private _viewInitialized As Boolean

  Private _dbBlockio As DB_BlockIO
  Private _dbBlockUtils As DBBlockUtils
  Private _lastvalue As String

  ''' <summary>
  ''' This flag GetAssignmentName Controls wether or not to change the view when the assignment gets updated
  ''' </summary>
  ''' <remarks></remarks>
  Private _changeViewOnUpdate As Boolean = False

  ''' <summary>
  ''' Event raised when any parameter changes in the control
  ''' </summary>
  ''' <remarks></remarks>
  Public Event EvtParamChanged()

  Private _caption As String = String.Empty
  Private _view As SelectBlockNode = SelectBlockNode.EZList
  ''' <summary>
  ''' flags if the popup has been enabled.
  ''' </summary>
  Protected _popupEnabled As Boolean
  Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeBase")

  Public Enum SelectBlockNode
    EZList
    Manual
    ' ECM2 (011) designers: the test injection point picked by block item, the graph parameter
    ' picked from the list.
    BlockItem = Manual
    GenericStatusView = EZList
  End Enum

  Protected Sub New()
    ' This call is required by the designer.
    InitializeComponent()
  End Sub

  Public Property ChangeViewOnUpdate() As Boolean
    Get
      Return _changeViewOnUpdate
    End Get
    Set(ByVal value As Boolean)
      _changeViewOnUpdate = value
    End Set
  End Property

  Public ReadOnly Property DroppedDown() As Boolean
    Get
      Return uiBaseEzBlockList.DroppedDown
    End Get
  End Property

  Public Function GetEZList() As EZSelectBlockNodeComboBox
    Return uiBaseEzBlockList
  End Function

  Public Function GetTextBox() As TextBox
    Return uiBaseManual
  End Function

  ''' <summary>
  ''' Returns the text of the manual combobox or the unlabeled name
  ''' </summary>
  ''' <returns>String representing the text in the text of the current manual view</returns>
  ''' <remarks>This text should be converted to a port object before using</remarks>
  Public Function GetText(Optional ByVal includePortName As Boolean = False) As String
    ' Any list selection wins over typed text, even in manual view. With includePortName the
    ' result reads "label (system name)".
    If uiBaseEzBlockList.uiList.SelectedIndex <> -1 Then
      Dim label As String = uiBaseEzBlockList.GetSelectedName()
      If includePortName Then
        Return String.Format("{0} ({1})", label, uiBaseEzBlockList.GetSelectedSystemName())
      Else
        Return label
      End If
    Else
      Return uiBaseManual.Text
    End If

  End Function

  ''' <summary>
  ''' Provides access to the most recently saved port.  This does not reflect changes to the control
  ''' that have not yet been selected.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function SelectedItem() As IBlockIO

    ' Reads the saved assignment from the database, not the control's current state.
    Return _dbBlockio.GetBlockio(dxBlock.ConfigurationType)

  End Function

  ''' <summary>
  ''' Provides the ability to set selected item for this control from the parent form
  ''' </summary>
  ''' <param name="port"></param>
  ''' <remarks></remarks>
  Protected Sub SetSelectedItem(ByVal port As IPort)
    uiBaseEzBlockList.SetSelectedItem(port)
  End Sub

  ''' <summary>
  ''' Allows interception of the control state when selection change occurs.
  ''' </summary>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Protected Overridable Sub OnSelectionChanged(ByVal e As CustomPortSelectedEventArguments)
  End Sub

  ''' <summary>
  ''' Allows interception of the control state when the manual ezblock form returns a selected port
  ''' </summary>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Protected Overridable Sub OnManualAssignmentSelected(ByVal e As CustomPortSelectedEventArguments)

  End Sub

#Region "  Port Selection Methods  "

  Protected Overridable Sub ShowAssignmentDialog()

    Dim conn As PortType
    Dim caption As String = String.Empty

    ' The dialog offers the opposite side: an output is linked to an input, and an input to an
    ' output.
    If Me._dbBlockio.PortType = PortType.Output Then
      conn = PortType.Input
      caption = MLString.ml_string(330, "Select Input")
    Else
      conn = PortType.Output
      caption = MLString.ml_string(331, "Select Output")
    End If

    Dim _Type As ConfigType = dxBlock.ConfigurationType
    Dim iBlock As IBlockIO = Nothing
    ' Only the typed name preselects a port in the dialog; in list view the dialog opens with
    ' nothing selected.
    If (_view = SelectBlockNode.Manual) Then
      iBlock = _dbBlockUtils.GetBlockIOFromName(_Type, uiBaseManual.Text.Trim)
    Else
      iBlock = Nothing
    End If
    Using frm As SelectBlockIO = New SelectBlockIO
      If (frm.ShowDialog(Me, App, _Type, conn, caption, iBlock) = DialogResult.OK) Then
        Dim e As New CustomPortSelectedEventArguments(frm.Port.ParentBlock.BlockNumber, frm.Port.ParentBlock.Version, frm.Port.IONumber, frm.Port.Type)
        OnManualAssignmentSelected(e)
        ' A derived class that sets Handled takes over the result: the text is not changed,
        ' nothing is saved and no event is raised. The list is reset either way.
        If Not e.Handled Then
          uiBaseManual.Text = frm.PortName
          SaveManualAssignment()
          RaiseEvent EvtParamChanged()
        End If
        uiBaseEzBlockList.Reset()
      End If
    End Using
  End Sub

  ''' <summary>
  ''' Defines available views for control to display
  ''' </summary>
  ''' <param name="vType">EZList, Manual</param>
  ''' <remarks></remarks>
  Protected Overridable Sub SetView(ByVal vType As SelectBlockNode)
    _view = vType
    Select Case _view

      Case SelectBlockNode.EZList
        '
        ' Show EZBlockList Only
        '
        uiBaseEzBlockList.Visible = True
        uiBaseManualPanel.Visible = False
        ' Both views use the same height, so switching views does not move neighbouring controls.
        Me.Height = 60
        uiBaseView.ImageIndex = 0

      Case SelectBlockNode.Manual
        '
        ' Show ManualEntry Only
        '
        uiBaseEzBlockList.Visible = False
        uiBaseManualPanel.Visible = True
        Me.Height = 60
        uiBaseView.ImageIndex = 1
    End Select

  End Sub

  Private Sub uiView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBaseView.Click

    Select Case _view
      Case SelectBlockNode.EZList
        '
        ' Toggle to ManualEntry view
        '
        SetView(SelectBlockNode.Manual)
      Case SelectBlockNode.Manual
        '
        ' Toggle to EZBlockList view
        '
        If Not String.IsNullOrEmpty(uiBaseManual.Text.Trim) Then
          uiBaseEzBlockList.SetBlockPortSysName(Me.uiBaseManual.Text.Trim)
        End If
        SetView(SelectBlockNode.EZList)
    End Select
  End Sub

#End Region

#Region "  DX Implementation  "

  Public Overrides Sub DXInitControl(ByVal app As IApplication, ByVal cfg As ConfigType, ByVal dxChanged As EZDataExchangeSettings.DXControlDataChanged, ByVal dxLogBlock As DXBlock)
    MyBase.DXInitControl(app, cfg, dxChanged, dxLogBlock)

    ' The helpers are created here, so SelectedItem, the dialog and saving fail before this call.
    _dbBlockUtils = New DBBlockUtils(app)
    _dbBlockio = New DB_BlockIO(app)
    uiBaseEzBlockList.DXInitControl(app, cfg, dxChanged, dxBlock)

  End Sub

  ''' <summary>
  ''' Updates the control and its children with prop value.
  ''' </summary>
  ''' <param name="propid"></param>
  ''' <param name="val"></param>
  ''' <remarks></remarks>
  Public Overrides Sub DXApplyProperty(ByVal propid As Integer, ByVal val As Object)

    MyBase.DXApplyProperty(propid, val)

    ' Properties 3 and 1 go on to the list; 5 refreshes the caption.
    Select Case propid

      Case StandardProperty.DefaultValue
        uiBaseEzBlockList.DXApplyProperty(propid, val)
      Case EZPropertyID.ValueAsgnList
        uiBaseEzBlockList.DXApplyProperty(propid, val)
      Case EZPropertyID.Prop_TextDecoration_Caption
        Caption = Prop_TextDecoration.Caption
    End Select

  End Sub

  ''' <summary>
  ''' Set the control data binding.
  ''' </summary>
  ''' <param name="blkio"></param>
  ''' <remarks></remarks>
  Public Overrides Sub DXSetBinding(ByVal blkio As IBlockIO)
    uiBaseEzBlockList.DXSetBinding(blkio)
    ' With no binding, the warning is shown and _dbBlockio keeps whatever properties it had
    ' before.
    If blkio Is Nothing Then
      pShowWarning(onoff:=True)
    Else
      _dbBlockio.SetProperties(blkio)
      pShowWarning(onoff:=False)
    End If
  End Sub

  Public Overrides Sub DXReadOnly(ByVal ro As Boolean)
    uiBaseEzBlockList.DXReadOnly(ro)

    uiBaseManual.ReadOnly = ro
    ' Read-only also blocks the selection dialog. PopupEnabled sets the same button, so whichever
    ' runs last decides.
    uiBaseMoreBlockPort.Enabled = Not ro
  End Sub

#End Region

#Region "  Script Recording Methods  "

  ''' <summary>
  ''' Defer to the control to reload its list.
  ''' </summary>
  ''' <remarks></remarks>
  Protected Sub ReloadList()
    uiBaseEzBlockList.ReloadList()
  End Sub

#End Region

#Region "  UI Member Implementation  "

  Private Sub pShowWarning(ByVal onoff As Boolean)
    Select Case _view
      Case SelectBlockNode.EZList
        If onoff Then
          ShowError(uiBaseMoreBlockPort, WarningIfBlankMsg)
        Else
          ShowError(uiBaseMoreBlockPort, String.Empty)
        End If

      Case SelectBlockNode.Manual
        If onoff Then
          ShowError(uiBaseMoreBlockPort, WarningIfBlankMsg)
        Else
          ShowError(uiBaseMoreBlockPort, String.Empty)
        End If
    End Select

  End Sub

  Private Sub uiMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBaseMoreBlockPort.Click
    ShowAssignmentDialog()
  End Sub

  Private Sub SaveManualAssignment()
    Dim blkout As IBlockIO = _dbBlockio.GetBlockio(CfgType)
    Dim blkin As IBlockIO = _dbBlockUtils.GetBlockIOFromName(CfgType, uiBaseManual.Text)
    ' A name that matches no block saves nothing and reports nothing.
    If Not blkin Is Nothing Then
      _dbBlockUtils.EZUpdateAssignment(blkout, blkin, dxBlock)
    End If
  End Sub

#End Region

#Region "  Control Logic  "

  Private Sub uiBaseEzBlockList_SelectionChangedEvent(sender As Object, e As CustomPortSelectedEventArguments) Handles uiBaseEzBlockList.SelectionChangedEvent
    OnSelectionChanged(e)
  End Sub

  Private Sub uiEzBlockList_SelectedIndexChanged(ByVal sender As Object) Handles uiBaseEzBlockList.EvtSelectedIndexChanged
    RaiseEvent EvtParamChanged()
  End Sub

  Private Sub BindingSet(ByVal name As String) Handles uiBaseEzBlockList.DXSetBindingListChange
    ' The text box is kept in step with the list, so a later switch to manual view shows the bound
    ' name. Unlike BindingNotFound, this always raises EvtParamChanged.
    uiBaseManual.Text = name

    If _view <> SelectBlockNode.EZList Then
      ' The first binding result picks the view; later ones switch it only when ChangeViewOnUpdate
      ' is set. A control already in list view never marks itself initialized here.
      If Not _viewInitialized Or _changeViewOnUpdate Then
        SetView(SelectBlockNode.EZList)
      End If
      _viewInitialized = True
    End If

    RaiseEvent EvtParamChanged()

  End Sub

  Private Sub BindingNotFound(ByVal name As String) Handles uiBaseEzBlockList.DXSetBindingNotFound
    Dim shouldraise As Boolean
    ' Raises EvtParamChanged only when the text actually changes, so repeated not-found results
    ' for the same name stay silent.
    If uiBaseManual.Text <> name Then
      uiBaseManual.Text = name
      shouldraise = True
    End If

    ' An unmatched name can only be shown as typed text, so the manual view is the one that fits
    ' it.
    If _view <> SelectBlockNode.Manual Then
      If Not _viewInitialized Or _changeViewOnUpdate Then
        SetView(SelectBlockNode.Manual)
      End If
      _viewInitialized = True
    End If

    If shouldraise Then
      RaiseEvent EvtParamChanged()
    End If

  End Sub

  Private Sub uiManual_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles uiBaseManual.KeyDown
    ' Keys go to the base handler so the text box behaves like other settings fields.
    MyBase.ProcessKeyDown(sender, e)
  End Sub


#End Region

#Region "  Cleanup  "

  ''' <summary>
  ''' The helpers are dropped so a disposed control keeps no references to them.
  ''' </summary>
  Private Sub EZSelectBlockNodeBase_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
    _dbBlockio = Nothing
    _dbBlockUtils = Nothing
  End Sub

  Private Sub base_validating(sender As Object, e As EventArgs) Handles MyBase.Validating
    ' With ShowWarningIfBlank on, a filled entry leaves an earlier warning in place; only a
    ' cleared flag wipes it here.
    If ShowWarningIfBlank Then
      Select Case _view
        Case SelectBlockNode.EZList
          If String.IsNullOrEmpty(uiBaseEzBlockList.GetSelectedName()) Then
            ShowWarning(uiBaseMoreBlockPort, WarningIfBlankMsg)
          End If
        Case SelectBlockNode.Manual
          If String.IsNullOrEmpty(uiBaseManual.Text.Trim) Then
            ShowWarning(uiBaseMoreBlockPort, WarningIfBlankMsg)
          End If
      End Select
    Else
      ShowWarning(uiBaseMoreBlockPort, String.Empty)
    End If
  End Sub

#End Region

#Region " DesignProperties "


#Region "EZ Specific Properties"

  <Category("EZProperties"), Browsable(True), DescriptionAttribute("Turns the display of the control border on or off"), Localizable(False), DefaultValue(False)>
  Public Overridable Property ControlBorder() As Boolean
    Get
      Return False
    End Get
    Set(ByVal value As Boolean)

    End Set
  End Property

  <Category("EZProperties"), Browsable(True), DescriptionAttribute("Sets the text of the caption"), Localizable(True), DefaultValue("")>
  Public Overridable Property Caption() As String
    Get
      Return _caption
    End Get
    Set(ByVal value As String)
      _caption = value
      ' The caption label may not exist yet when this setter runs during construction.
      If uiBaseCaption IsNot Nothing Then uiBaseCaption.Text = value
    End Set
  End Property

  <Category("EZProperties"), Browsable(True), DescriptionAttribute("Sets the initial view of the control to combobox or user searchable"), Localizable(False), DefaultValue(SelectBlockNode.EZList)>
  Public Property View() As SelectBlockNode
    Get
      Return _view
    End Get
    Set(ByVal value As SelectBlockNode)
      _view = value
      SetView(_view)
    End Set
  End Property

  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Localizable(False)>
  Public Property PopupEnabled() As Boolean
    Get
      Return _popupEnabled
    End Get
    Set(ByVal value As Boolean)
      _popupEnabled = value
      uiBaseMoreBlockPort.Enabled = value
    End Set
  End Property

#End Region
#End Region

End Class
