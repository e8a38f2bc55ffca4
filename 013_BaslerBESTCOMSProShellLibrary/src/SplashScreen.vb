#Region " Imports "

Imports Util = Basler.BESTCOMSPro.Utilities
Imports System.Windows.Forms

#End Region

Public Structure SplashScreenInfo
    Public Property CompanyName As String
    Public Property CopyrightYears As String
    Public Property Device As String
    Public Property ProductName As String
    Public Property Version As String
End Structure

Public Class SplashScreen

    Public Sub Initialize(ByVal info As SplashScreenInfo)

        'get the logo image
        Me.uiCompanyImage.Image = Util.ResourceUtilities.GetEmbeddedImage("BElogoVERTICAL_white.gif")

        'set the company name
        Me.uiCompany.Text = info.CompanyName

        'set the product name
        Me.uiProduct.Text = info.ProductName

        ' Setting SelectionStart below zero throws, so this relies on Find locating the
        ' product name just written.
        Me.uiProduct.SelectionStart = Me.uiProduct.Find(info.ProductName)
        ' Alignment applies to the whole paragraph holding the selection, so the single-line
        ' name is centered.
        Me.uiProduct.SelectionAlignment = HorizontalAlignment.Center


        'italicize the "Pro"  -  (minus change "PRO" to "Pro" so it doesn't find "PRODUCT", if it is still there)
        Me.uiProduct.SelectionStart = Me.uiProduct.Find("Pro")
        Me.uiProduct.SelectionFont = New Font(Me.uiProduct.Font, FontStyle.Italic)

        'set the version
        Me.uiVersion.Text = String.Format(MLString.ml_string(122, "Version {0}"), info.Version)

        'set the copyright years
        Me.uiCopyright.Text = String.Format(MLString.ml_string(123, "Copyright © {0}, {1}"), info.CopyrightYears, info.CompanyName)

    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Centering runs only for CenterScreen; any other StartPosition keeps its own placement.
    ''' </summary>
    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'center the form on the screen
        If (Me.StartPosition = FormStartPosition.CenterScreen) Then
            Util.FormUtils.CenterInDesktop(Me)
        End If

    End Sub

#End Region

End Class
