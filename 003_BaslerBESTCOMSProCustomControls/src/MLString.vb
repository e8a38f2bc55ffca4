Imports System.Reflection
Imports System.Resources

Friend Module MLString
    ''' <summary>
    ''' The base name is built by ml_Resource_Name when the module is first used.
    ''' </summary>
    Public ResMgr As ResourceManager = New ResourceManager(ml_Resource_Name, Assembly.GetExecutingAssembly)
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}
    Private RootNamespace As String = "Basler.BESTCOMSPro.CustomControls"

    Private Function ml_Resource_Name() As String
        Dim Res As String = Assembly.GetExecutingAssembly.GetName.Name
        ' For example, an assembly named "A-B C" gives "A_B_C.MultiLang".
        Res = Res.Replace(" "c, "_"c)
        Res = Res.Replace("-"c, "_"c)
        Return String.Format("{0}.MultiLang", Res)
    End Function

    '------------------------------------------------------------------------
    Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
        'This routine first looks for a language-specific string
        'then looks for the ML string. If not found, then the passed-in string is used.          

        Dim result As String = Nothing
        Try 'First try to get a language-specific string...
            ' Keys are the ID with an underscore in front, so ID 42 looks up "_42" in the
            ' thread's CurrentUICulture.
            result = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As System.Exception
            'No language-specific string availible...
            result = text
        End Try

        ' A missing key returns Nothing, so the caller's text becomes the fallback; it
        ' defaults to an empty string.
        If result Is Nothing Then 'Item not found
            result = text
        End If

        Return result
    End Function

    '------------------------------------------------------------------------
    Function ml_resource(ByVal StringID As Integer) As String
        Dim result As String = Nothing
        Try 'First try to get a language-specific string...
            ' Unlike ml_string, any failure here gives String.Empty, never Nothing.
            result = ResMgr.GetString(String.Format("_{0}", StringID))
        Catch ex As System.Exception
            'No langauge-specific string availible...
            result = String.Empty
        End Try

        If result Is Nothing Then 'Item not found
            result = String.Empty
        End If
        Return result
    End Function

End Module
