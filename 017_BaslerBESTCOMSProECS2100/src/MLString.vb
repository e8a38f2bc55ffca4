Imports System.Reflection
Imports System.Resources

Module MLString
    ' This is the multilingual resource manager for *THIS ASSEMBLY*

    Public ResMgr As ResourceManager = New ResourceManager(ml_Resource_Name(), Assembly.GetExecutingAssembly())
    Public SupportedCultures() As String = New String() {"en", "es", "fr", "ru", "en-JM"}
    Private RootNamespace As String = "Basler.BESTCOMSPro.ECS_2100"

    Private Function ml_Resource_Name() As String
        ' Returns the name of this assembly's resource record.
        Dim sRet As String

        ' The resource record name is the assembly name with spaces and hyphens turned into
        ' underscores, e.g. "My App-2" gives "My_App_2.MultiLang".
        sRet = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        sRet = sRet.Replace(" "c, "_"c)
        sRet = sRet.Replace("-"c, "_"c)
        Return (String.Format("{0}.MultiLang", sRet))
    End Function

    Public Function ml_string(stringID As Integer, Optional text As String = "") As String
        ' This function returns the phrase specified by the "StringID" value.  If the
        ' phrase is not found, then the value in "Text" is returned instead.

        Dim sRet As String = Nothing

        Try
            ' Phrases are keyed as an underscore followed by the ID, so ID 42 is looked up as
            ' "_42".
            sRet = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As System.Exception
            sRet = text
        End Try

        ' GetString returns Nothing for a missing key, so the fallback text covers that case too.
        If sRet Is Nothing Then sRet = text

        Return (sRet)
    End Function

    ''' <summary>
    ''' Same lookup as ml_string, but a missing phrase or a lookup failure always yields an empty
    ''' string.
    ''' </summary>
    Public Function ml_resource(ByVal StringID As Integer) As String
        Dim sRet As String = Nothing

        Try
            sRet = ResMgr.GetString(String.Format("_{0}", StringID))
        Catch ex As System.Exception
            sRet = String.Empty
        End Try

        If sRet Is Nothing Then sRet = String.Empty

        Return (sRet)
    End Function

End Module
