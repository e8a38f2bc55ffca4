''' <summary>
''' Looks up localized strings by numeric ID in the assembly's MultiLang resources. ml_string falls
''' back to the caller's text, and ml_resource falls back to an empty string.
''' </summary>
Friend Module MLString

    Public ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager(ml_Resource_Name(), System.Reflection.Assembly.GetExecutingAssembly())
    Public SupportedCultures As String() = New String() {"en", "es", "fr", "ru", "en-JM"}
    Private RootNamespace As String = "Basler.BESTCOMSPro.MainLibrary"

    ''' <summary>
    ''' Derives the resource base name from the assembly name. For example, an assembly named
    ''' Main-Lib Ext gives Main_Lib_Ext.MultiLang.
    ''' </summary>
    Private Function ml_Resource_Name() As String
        Dim assemblyName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
        assemblyName = assemblyName.Replace(" "c, "_"c)
        assemblyName = assemblyName.Replace("-"c, "_"c)
        Return String.Format("{0}.MultiLang", assemblyName)
    End Function

    Public Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
        Dim result As String = Nothing
        Try
            ' Keys are the ID with an underscore in front, so ID 42 reads key _42. A missing key
            ' returns Nothing, and both that and an exception end on the fallback text.
            result = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As Exception
            result = text
        End Try
        If result Is Nothing Then
            result = text
        End If
        Return result
    End Function

    Public Function ml_resource(ByVal StringID As Integer) As String
        Dim result As String = Nothing
        Try
            result = ResMgr.GetString(String.Format("_{0}", StringID))
        Catch ex As Exception
            result = String.Empty
        End Try
        If result Is Nothing Then
            result = String.Empty
        End If
        Return result
    End Function

End Module
