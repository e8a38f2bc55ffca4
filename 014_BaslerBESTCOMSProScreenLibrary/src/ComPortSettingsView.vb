' Lets the user pick a configuration entry and view or edit its serial port settings. Initialize
' stores the controller and fills the combo boxes, leaving the settings panel hidden.
' BindConfigurationEntries lists the entry descriptions, and selecting one asks the controller for
' that entry's settings by description. BindComPortSettings shows a configuration and keeps it
' with its entry, and the Update click writes the combo values back into that same object before
' handing both to the controller.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX

Public Class ComPortSettingsView
    Inherits BaseSettingsView

    ''' <summary>
    ''' Assigned only when the controller's App implements IDeviceApp; otherwise it stays Nothing.
    ''' </summary>
    Private _plugin As IDeviceApp
    Private _controller As ComPortSettingsController
    Private _entry As ConfigEntry
    Private _config As ComPortConfiguration


#Region "Constructors"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call. 

    End Sub

#End Region

#Region "Public Methods"

    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)
        ' TryCast yields Nothing for any other controller type, and the list and Update handlers
        ' both call through this field.
        _controller = TryCast( controller, ComPortSettingsController)
        If TypeOf(controller.App) Is IDeviceApp Then
            _plugin = TryCast(controller.App, IDeviceApp)
        End If
        ' The combo data sources must exist before BindComPortSettings sets their selected values.
        InitializeControls()
    End Sub

    Public Sub BindComPortSettings(entry As ConfigEntry, config As ComPortConfiguration)
        _config = config
        _entry = entry
        uiComSettingsPnl.Visible = True
        ' SelectedValue is matched against the Integer "Value" member of each combo's dictionary,
        ' so each enum is converted with CInt first.
        cboBaudrate.SelectedValue = CInt(config.BaudRate)
        cboCommMode.SelectedValue = CInt(config.Mode)
        cboDatabits.SelectedValue = CInt(config.DataBits)
        ' Parity is bound straight to the enum array with no ValueMember, so the enum value itself
        ' is selected as the item.
        cboParity.SelectedItem = config.Parity
        cboStopBits.SelectedValue = CInt(config.StopBits)

        ' A read-only configuration stays visible but its controls cannot be edited.
        uiComSettingsPnl.Enabled = Not config.IsReadOnly
    End Sub

    Public Sub BindConfigurationEntries(configList As List(Of ConfigEntry))
        uiConfigList.Items.Clear()

        For Each c As ConfigEntry In configList
            uiConfigList.Items.Add(c.Description)
        Next

        ' Setting index 0 raises SelectedIndexChanged, which requests the first entry's settings;
        ' an empty list leaves the panel as it was.
        If uiConfigList.Items.Count > 0 Then
            uiConfigList.SelectedIndex = 0
        End If

    End Sub

#End Region

#Region "Private Methods"

    Private Sub InitializeControls()
        Dim descriptionAttribute As DescriptionAttribute

        ' Create a list of items for the baud rate
        Dim comboBoxSource As New Dictionary(Of String, Integer)
        ' Display text is the member's Description attribute when present, else its enum name.
        ' Because the text is the dictionary key, two members with the same text would make Add
        ' throw.
        For Each baud As BaudRate In [Enum].GetValues(GetType(BaudRate))
            descriptionAttribute = CType(Attribute.GetCustomAttribute(GetType(BaudRate).GetField(baud.ToString()), GetType(DescriptionAttribute)), DescriptionAttribute)
            If descriptionAttribute IsNot Nothing Then
                comboBoxSource.Add(descriptionAttribute.Description, CInt(baud))
            Else
                comboBoxSource.Add(baud.ToString(), CInt(baud))
            End If
        Next

        ' Bind the data to the combo box
        cboBaudrate.DisplayMember = "Key"
        cboBaudrate.ValueMember = "Value"
        ' Each item is a KeyValuePair, which is why DisplayMember and ValueMember are "Key" and
        ' "Value".
        cboBaudrate.DataSource = New BindingSource(comboBoxSource, Nothing)

        ' Create a list of items for the data bits
        comboBoxSource.Clear()
        For Each db As DataBits In [Enum].GetValues(GetType(DataBits))
            descriptionAttribute = CType(Attribute.GetCustomAttribute(GetType(DataBits).GetField(db.ToString()), GetType(DescriptionAttribute)), DescriptionAttribute)
            If descriptionAttribute IsNot Nothing Then
                comboBoxSource.Add(descriptionAttribute.Description, CInt(db))
            Else
                comboBoxSource.Add(db.ToString(), CInt(db))
            End If
        Next

        ' Bind the data to the combo box
        cboDatabits.DisplayMember = "Key"
        cboDatabits.ValueMember = "Value"
        cboDatabits.DataSource = New BindingSource(comboBoxSource, Nothing)

        ' Create a list of items for the stop bits
        comboBoxSource.Clear()
        For Each val As ValidStopBits In [Enum].GetValues(GetType(ValidStopBits))
            descriptionAttribute = CType(Attribute.GetCustomAttribute(GetType(ValidStopBits).GetField(val.ToString()), GetType(DescriptionAttribute)), DescriptionAttribute)
            If descriptionAttribute IsNot Nothing Then
                comboBoxSource.Add(descriptionAttribute.Description, CInt(val))
            Else
                comboBoxSource.Add(val.ToString(), CInt(val))
            End If
        Next

        ' Bind the data to the combo box
        cboStopbits.DisplayMember = "Key"
        cboStopbits.ValueMember = "Value"
        cboStopbits.DataSource = New BindingSource(comboBoxSource, Nothing)

        ' Create a list of items for the comm mode
        comboBoxSource.Clear()
        For Each c As CommMode In [Enum].GetValues(GetType(CommMode))
            descriptionAttribute = CType(Attribute.GetCustomAttribute(GetType(CommMode).GetField(c.ToString()), GetType(DescriptionAttribute)), DescriptionAttribute)
            If descriptionAttribute IsNot Nothing Then
                comboBoxSource.Add(descriptionAttribute.Description, CInt(c))
            Else
                comboBoxSource.Add(c.ToString(), CInt(c))
            End If
        Next

        ' Bind the data to the combo box
        cboCommMode.DisplayMember = "Key"
        cboCommMode.ValueMember = "Value"
        cboCommMode.DataSource = New BindingSource(comboBoxSource, Nothing)

        ' Create a list of items for the parity
        cboParity.DataSource = [Enum].GetValues(GetType(IO.Ports.Parity))

        ' Kept hidden until BindComPortSettings shows an entry's settings.
        uiComSettingsPnl.Visible = False
    End Sub

    Private Sub uiConfigList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiConfigList.SelectedIndexChanged
        ' Settings are looked up by the displayed description text, so a Nothing or empty item
        ' sends no request.
        If uiConfigList.SelectedItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(uiConfigList.SelectedItem.ToString) Then
            _controller.GetComPortSettings(uiConfigList.SelectedItem.ToString)
        End If
    End Sub

    Private Sub uiUpdate_Click(sender As Object, e As EventArgs) Handles uiUpdate.Click
        With _config
            ' Each SelectedValue is an Integer enum value narrowed with CByte, which throws
            ' OverflowException for any value above 255.
            .BaudRate = CByte(cboBaudrate.SelectedValue)
            .DataBits = CByte(cboDatabits.SelectedValue)
            .Mode = CByte(cboCommMode.SelectedValue)
            .Parity = CByte(cboParity.SelectedValue)
            .StopBits = CByte(cboStopbits.SelectedValue)
        End With
        ' The same configuration object that BindComPortSettings stored is modified in place and
        ' passed back together with its entry.
        _controller.UpdateConfiguration(_entry, _config)
    End Sub

#End Region

End Class
