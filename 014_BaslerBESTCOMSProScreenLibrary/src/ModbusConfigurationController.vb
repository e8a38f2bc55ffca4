' Lets the user view and change the Modbus slave addresses of two controllers on the device. At
' the end of initialization the screen rules run. If the screen is enabled, GetSlaveAddresses
' reads the current addresses through the first UnitInformation configuration entry and binds them
' to the view as ModBusConfiguration rows. UpdateAddresses writes edited addresses back while
' communications are paused, offers to save the controller state, then reads the addresses again.
' The screen is unavailable over a bridge connection or when no such entry exists.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities



''' <summary>
''' One row for the view. It holds the address read from the device, fixed at construction, and an
''' editable new address that starts equal to it.
''' </summary>
Friend Class ModBusConfiguration
    Private _description As String
    Private _currentAddress As Byte
    Private _newAddress As Byte

    Public Sub New(ByVal description As String, ByVal address As Byte)
        _description = description
        _currentAddress = address
        _newAddress = address
    End Sub

    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public ReadOnly Property CurrentAddress() As Byte
        Get
            Return _currentAddress
        End Get
    End Property

    Public Property NewAddress() As Byte
        Get
            Return _newAddress
        End Get
        Set(ByVal value As Byte)
            _newAddress = value
        End Set
    End Property
End Class


Public Class ModbusConfigurationController : Inherits BaseDataController

#Region " Class Members "

    Private _app As IApplication
    Private _plugin As IDeviceApp
    Private _view As ModbusConfigurationView
    ''' <summary>
    ''' Stays Nothing when the plugin's configuration list has no UnitInformation entry. The
    ''' availability rule and GetSlaveAddresses both test for that.
    ''' </summary>
    Private _modbusConfigEntry As ConfigEntry = Nothing
#End Region

    ''' <summary>
    ''' The configuration entry is located before the base initialization runs. The lookup goes
    ''' through _plugin, which is set only when the application implements IDeviceApp.
    ''' </summary>
    Protected Overrides Sub InitializeController(ByVal app As MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        _app = app
        If TypeOf app Is IDeviceApp Then
            _plugin = TryCast(app, IDeviceApp)
        End If
        _view = TryCast(MyBase.View, ModbusConfigurationView)

        Call GetConfigurationEntry()

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

    End Sub

#Region " Business rule methods "

    ''' <summary>
    ''' Adds the screen's own availability rule (no bridge, an address entry listed) to the base rules.
    ''' </summary>
    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()
        _rules.ScreenRules.AddRule("ModbusConfigIsScreenAvailable", AddressOf CheckRule_ModbusConfigIsScreenAvailable, AddressOf _rules.ProcessRule_ScreenAvailable, False, True)
    End Sub

    Private Function CheckRule_ModbusConfigIsScreenAvailable(ByVal ruleid As String) As Boolean
        ' False when connected through a bridge or when no UnitInformation entry was found, which
        ' marks the screen unavailable.
        If _plugin.IsBridgeConnect() OrElse _modbusConfigEntry Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

    Friend Sub Refresh()
        Call GetSlaveAddresses()
    End Sub

    ''' <summary>
    ''' Nothing is written unless the user answers Yes. Only the first two rows are used, filling
    ''' SlaveAddress1 and SlaveAddress2, and further rows are ignored. A missing row leaves that
    ''' slot as the new SlaveAddressConfiguration holds it.
    ''' </summary>
    Friend Sub UpdateAddresses(ByVal entry As ConfigEntry, ByVal config As List(Of ModBusConfiguration))
        Dim msg As String = String.Format(MLString.ml_string(175, "Changing the connection settings may disconnect you from the device.{0}Do you wish to continue?"), Environment.NewLine)

        If CustomMessageBoxController.ShowMessage(_view, msg, String.Empty, MLString.ml_string(176, "Change Configuration"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, False, True) = Windows.Forms.DialogResult.Yes Then
            Dim slave As New SlaveAddressConfiguration()

            For index As Integer = 0 To config.Count - 1
                If index = 0 Then
                    slave.SlaveAddress1.currentAddress = config(index).CurrentAddress
                    slave.SlaveAddress1.newAddress = config(index).NewAddress
                ElseIf index = 1 Then
                    slave.SlaveAddress2.currentAddress = config(index).CurrentAddress
                    slave.SlaveAddress2.newAddress = config(index).NewAddress
                Else
                    Exit For
                End If
            Next index

            ' Communication is paused for the write. The Finally block turns it back on whether
            ' the write succeeds, returns False or throws, so on success it is re-enabled twice.
            _app.Connection.ToggleCommunications(False)

            Try
                If _app.Connection.SetSlaveAddressConfiguration(Convert.ToByte(entry.CommandCode), slave) Then
                    ' On success, communication resumes before the save question. A False result
                    ' skips the question and shows no message.
                    _app.Connection.ToggleCommunications(True)
                    msg = String.Format(MLString.ml_string(177, "Configuration information was successfully written to the controller's RAM.{0}Would you like to 'Save Current State' to permantly save your changes."), Environment.NewLine)
                    If CustomMessageBoxController.ShowMessage(_view, msg, String.Empty, MLString.ml_string(178, "Save State"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True) = Windows.Forms.DialogResult.Yes Then

                        _plugin.SaveControllerState()
                    End If
                End If
            Catch ex As Exception
                ' Exceptions go to the application's event queue instead of propagating. The
                ' addresses are still re-read afterwards by Refresh.
                _app.AddExceptionToEventQueue(ex, True)
            Finally
                _app.Connection.ToggleCommunications(True)
            End Try

            Refresh()
        End If

    End Sub

    'get configuration entry
    Private Sub GetConfigurationEntry()
        ' Takes the first entry whose structure type is UnitInformation; later matches are
        ' ignored.
        For Each entry As ConfigEntry In _plugin.ConfigurationList
            If entry.StructureType = ConfigStructureType.UnitInformation Then
                _modbusConfigEntry = entry
                Exit For
            End If
        Next
    End Sub

    ' get slave addresses
    Private Sub GetSlaveAddresses()
        ' The view is always rebound. It gets an empty list when there is no entry, or when the
        ' read returns Nothing after the error has been shown and queued.
        Dim configList As New List(Of ModBusConfiguration)

        If _modbusConfigEntry IsNot Nothing Then
            With _modbusConfigEntry
                ' CommandCode must convert to a Byte. Each controller's current address also
                ' becomes its row's starting new address.
                Dim config = _app.Connection.GetSlaveAddressConfiguration(Convert.ToByte(.CommandCode))

                If config IsNot Nothing Then
                    configList.Add(New ModBusConfiguration(MLString.ml_string(191, "Controller 1"), config.SlaveAddress1.currentAddress))
                    configList.Add(New ModBusConfiguration(MLString.ml_string(192, "Controller 2"), config.SlaveAddress2.currentAddress))
                Else
                    Dim msg As String = MLString.ml_string(179, "There was a communication error loading or saving the Configuration Information.")
                    CustomMessageBoxController.ShowMessage(_view, msg, String.Empty, MLString.ml_string(180, "Read Configuration"), MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
                    _app.AddEventToEventQueue(msg)
                End If
            End With
        End If

        _view.BindControllerList(_modbusConfigEntry, configList)

    End Sub

    Private Sub ModbusConfigurationController_EndInitialization() Handles MyBase.EndInitialization

        ' Addresses are read from the device only when the screen is enabled, as its rules find it.
        RunRules()
        If Me.IsScreenEnabled Then

            ' load slave addresses
            Call GetSlaveAddresses()

            ' set control state
            _view.SetInitialControlState()

        End If

    End Sub

    ''' <summary>
    ''' A security level change only resets the control state; the addresses are not read again.
    ''' </summary>
    Private Sub ModbusConfigurationController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
        _view.SetInitialControlState()
    End Sub

End Class
