Imports System.Reflection
Imports System.Resources
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Friend Module MLString
#Region "Localization"
    'Only change SupportedCultures when the namespace has changed.
    Public ResMgr As System.Resources.ResourceManager = New ResourceManager(ml_Resource_Name(), System.Reflection.Assembly.GetExecutingAssembly())
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}
    Private RootNamespace As String = "Basler.BESTCOMSPro.Communications"

    Private Function ml_Resource_Name() As String
        Dim AsmName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        AsmName = AsmName.Replace(" "c, "_"c)
        'VB.NET file names that include a hyphen cause the compiler to strip the hyphen and all characters before it.
        AsmName = AsmName.Replace("-"c, "_"c)
        ' The resource base name is the assembly name with spaces and hyphens turned into
        ' underscores, so "A B-C" gives "A_B_C.MultiLang".
        Return String.Format("{0}.MultiLang", AsmName)
    End Function

    Public Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
        Dim UserString As String = Nothing

        Try
            ' Keys are the id prefixed with an underscore, so 177 looks up "_177". A missing key
            ' or any lookup error returns text, which is empty by default.
            UserString = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As Exception
            UserString = text
        End Try

        If UserString Is Nothing Then
            UserString = text
        End If

        Return UserString

    End Function
    ''' <summary>
    ''' Return the String Value of StringID.  If there is no entry then return an emtpy string.
    ''' </summary>
    Public Function ml_resource(ByVal StringID As Integer) As String
        Dim Lang As String = Nothing

        Try
            ' This is the same lookup as ml_string, but a missing key or error always yields
            ' String.Empty.
            Lang = ResMgr.GetString(String.Format("_{0}", StringID))
        Catch ex As Exception
            Lang = String.Empty
        End Try

        If Lang Is Nothing Then
            Lang = String.Empty
        End If

        Return Lang

    End Function

#End Region 'Localization
End Module
