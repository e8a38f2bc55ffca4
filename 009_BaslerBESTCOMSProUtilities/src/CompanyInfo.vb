''' <summary>
''' Gathers all of the NON-LOCALIZABLE data into one class.
''' </summary>
Public NotInheritable Class CompanyInfo

    ' Used everywhere where the company name is to be displayed:
    Public Const NAME As String = "Example Company"

    Public Const ADDRESS As String = "100 Example Street" + vbCrLf +
                                     "Springfield, Example State  00000  USA"

    Public Const PHONE As String = "555-0100"

    Public Const FAX As String = "555-0101"

    ' Used in two locations, the stbWebSite and in the new online help system.
    Public Const WEBSITE_DISPLAY_DESC As String = "www.company.example"



    Public Const WEBSITE_URL As String = "http://www.company.example"

    Private Sub New() ' Prevent direct instantiation.
    End Sub

End Class
