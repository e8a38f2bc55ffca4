' Supplies the product name the base firmware argument class requires, returning "Unknown" until a
' derived class calls SetProductName.
Imports Basler.BESTCOMSPro.DataLibrary

Public Class FirmwareManagerEventArgs
    Inherits BaseFirmwareManagerEventArgs


#Region "Member Variables"

    ''' <summary>
    ''' Returned by ProductName whenever no derived class has set a name.
    ''' </summary>
    Private _productName As String = "Unknown"

#End Region

#Region "Constructors"

    Public Sub New(ByVal app As IApplication)

        MyBase.New(app)

    End Sub

#End Region


#Region " Properties "


    ''' <summary>
    ''' The product name. 
    ''' </summary>
    Public Overrides ReadOnly Property ProductName As String
        Get
            Return _productName
        End Get
    End Property


#End Region


#Region " Methods  "


    ''' <summary>
    ''' Set the product name.
    ''' </summary>
    Protected Sub SetProductName(ByVal productName As String)

        ' Protected, so only derived classes can replace the name; passing Nothing makes
        ' ProductName return Nothing.
        _productName = productName
    End Sub


#End Region


End Class
