Imports System.Drawing
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Supplies the base firmware event arguments with this device's product name.
''' </summary>
Friend Class FirmwareManagerEventArgs
    Inherits BaseFirmwareManagerEventArgs

#Region "Private constant"
    ''' <summary>
    ''' Fixed device name that ProductName returns unchanged for every instance, whatever
    ''' IApplication the constructor receives.
    ''' </summary>
    Private Const _productName As String = "ECM-2"
#End Region

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="app">IApplication</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal app As IApplication)
        MyBase.New(app)
    End Sub

    ''' <summary>
    ''' Gets the name of the Product (Device)
    ''' </summary>
    ''' <value>The name of the Device type</value>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ProductName() As String
        Get
            Return _productName
        End Get
    End Property

End Class
