''' <summary>
''' Defines the managed resource manager for this project and the lookup of
''' resource strings by their numeric ID.
''' </summary>
Module MLString
    ''' <summary> The namespace of the resource used by the Managed Resource Manager </summary>
    Private RootNamespace As String = "Basler.BESTCOMSPro.DataLibrary"

    ''' <summary>
    ''' Builds the resource name from the executing assembly name (dll) name replacing - and 
    ''' whitespace with low dash _
    ''' </summary>
    Private Function ml_Resource_Name() As String
        ' The executing assembly is this library, not the calling application, so the strings come
        ' from this dll.
        Dim mlResourceName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name

        ' Spaces and hyphens become underscores to match the embedded resource name. For example,
        ' "My-Lib Name" gives "My_Lib_Name.MultiLang".
        mlResourceName = mlResourceName.Replace(" "c, "_"c)
        mlResourceName = mlResourceName.Replace("-"c, "_"c)

        Return String.Format("{0}.MultiLang", mlResourceName)
    End Function

    ''' <summary>
    ''' Managed Resource manager and resx file
    ''' </summary>
    Public ResMgr As New Resources.ResourceManager(ml_Resource_Name, Reflection.Assembly.GetExecutingAssembly())

    Public SupportedCultures As String() = {"en", "es", "fr", "ru", "en-JM"} '.NET uses en-JM JAMAICA uses "id"

    ''' <summary>
    ''' Gets the resource string with the key "_" followed by the string ID.
    ''' </summary>
    ''' <param name="stringID">The number that identifies the string resource.</param>
    ''' <param name="text">Text returned when the resource is not found.</param>
    Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String

        Dim mlstring As String = Nothing
        Try
            ' Resource keys are "_" plus the number, so ID 1234 looks up "_1234" in the current UI
            ' culture.
            mlstring = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As Exception
            ' Any lookup failure, such as a missing resource file, returns the caller's fallback
            ' text.
            mlstring = text
        End Try

        ' GetString returns Nothing for an absent key. With no text argument, the result is then
        ' an empty string.
        If mlstring Is Nothing Then
            mlstring = text
        End If

        Return mlstring
    End Function

    ''' <summary>
    ''' Gets the resource string and returns if found 
    ''' </summary>
    ''' <param name="StringID">Locates the string resource to display </param>
    Public Function ml_resource(ByVal StringID As Integer) As String
        Dim mlstring As String = Nothing

        Try
            mlstring = ResMgr.GetString(String.Format("_{0}", StringID))
        Catch ex As Exception
            mlstring = String.Empty
        End Try

        'If resource is not found, return empty string
        If mlstring Is Nothing Then
            ' This function never returns Nothing, so callers can use the result without checking.
            mlstring = String.Empty
        End If

        Return mlstring
    End Function

End Module
