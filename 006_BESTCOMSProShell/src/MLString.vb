' Looks up localized UI strings by numeric ID in a resource set whose name comes from the running
' assembly's name. ml_string falls back to the caller's text when no translation is found, and
' ml_resource falls back to an empty string.
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms

Public Module MLString

    Private RootNamespace As String = "BESTCOMSProShell"

    ''' <summary>
    ''' Created once when the module is first used. GetString looks up the current UI culture, so a
    ''' culture chosen later still takes effect on later calls.
    ''' </summary>
    Public ResMgr As ResourceManager = New ResourceManager(ml_Resource_Name(), _
        System.Reflection.Assembly.GetExecutingAssembly())
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}


    ''' <summary>
    ''' Spaces and hyphens become underscores, so an assembly named "My-App Shell" gives
    ''' "My_App_Shell.MultiLang".
    ''' </summary>
    Private Function ml_Resource_Name() As String
        Dim result As String
        result = Assembly.GetExecutingAssembly().GetName().Name
        result = result.Replace(" "c, "_"c)
        result = result.Replace("-"c, "_"c)
        Return String.Format("{0}.MultiLang", result)
    End Function

    Public Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
        Dim result As String = Nothing
        Try
            ' Keys are the ID with a leading underscore, so ID 125 is looked up as "_125".
            result = ResMgr.GetString("_" & stringID.ToString)
        Catch ex As Exception
            'In case the translation fails, return the untranslated text.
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
            result = ResMgr.GetString("_" & StringID.ToString)
        Catch ex As Exception
            result = String.Empty
        End Try
        If result Is Nothing Then
            result = String.Empty
        End If
        Return result
    End Function

End Module
