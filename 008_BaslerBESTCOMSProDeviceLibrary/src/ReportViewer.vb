Imports System.Windows.Forms
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Dialog that shows one device's validation or detail report. Callers should open it through the
''' ShowDialog(device, config) overload so the device is set before the form appears.
''' </summary>
Friend Class ReportViewer
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.ValidationReport")

    Public Enum ReportTypes
        Validation
        Detail
    End Enum

#Region " Properties "
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' The version of the configuration being used.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Property ConfigurationType As ConfigType = ConfigType.NA

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the device associated with this viewer (may be Nothing 
    ''' for offline devices)
    ''' </summary>
    ''' ------------------------------------------------------------------------------
    Public Property Device As IDevice

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets diretory path and file name of XmlDocument to load in this viewer.
    ''' </summary>
    ''' ------------------------------------------------------------------------------
    Private Property FileName As String

    ''' ------------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the actual loaded report type of this report viewer.
    ''' </summary>
    ''' ------------------------------------------------------------------------------
    Public Property ReportType As ReportTypes = ReportTypes.Validation

#End Region


    ''' <summary>
    ''' Initialize form and caption of Report
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Raise Me.Shown event to call after ReportViewer Shows</remarks>
    Private Sub ValidationReport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The caption follows ReportType. Any other value keeps the caption set by the designer
        ' resources.
        Select Case Me.ReportType
            Case ReportTypes.Validation
                Me.Text = "Validation Report"
            Case ReportTypes.Detail
                Me.Text = "Detail Report"
        End Select

        ' This runs once the form is visible. Without a device there is nothing to load, so the
        ' dialog closes right after opening.
        If Me.Device IsNot Nothing Then
            LoadReport(Device)
        Else
            Close()
        End If

    End Sub

#Region " Public Methods "

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Display the report.
    ''' </summary>
    ''' <param name="config"> The Config version of device, determined when Connected or Is configfile loaded</param>
    ''' ----------------------------------------------------------------------------
    Public Overloads Function ShowDialog(device As IDevice, config As ConfigType) As DialogResult
        ' Both values must be set before MyBase.ShowDialog, because the Shown handler reads Device
        ' as soon as the form appears.
        Me.Device = device
        Me.ConfigurationType = config

        Return MyBase.ShowDialog()
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Load Report of passed in device
    ''' </summary>
    ''' <param name="device"></param>
    ''' <remarks>Loads Device.Application as Report</remarks>
    Private Sub LoadReport(Optional device As IDevice = Nothing)
        If device Is Nothing Then
            Throw New NotImplementedException
        End If

        PopulateReport(device)
    End Sub

    Private Sub PopulateReport(device As IDevice)
        ' If ReportType matches neither case, an empty string is passed to the properties control.
        Dim RptData As String = String.Empty

        Select Case Me.ReportType
            Case ReportTypes.Validation
                RptData = device.GetValidationReport()
            Case ReportTypes.Detail
                RptData = device.GetDetailReport()
        End Select

        uiPropControl.Initialize(RptData, PropertiesControl.ViewStyles.PropertiesView)
    End Sub

    ''' <summary>
    ''' Closing from inside the properties control closes the whole dialog.
    ''' </summary>
    Private Sub uiPropControl_Close() Handles uiPropControl.Close
        Close()
    End Sub

#End Region

End Class
