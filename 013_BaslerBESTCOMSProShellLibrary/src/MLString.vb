Friend Module MLString

#Region " Members "
    ''' <summary>
    ''' Built when the module is first used, from the name computed below.
    ''' </summary>
    Public ResMgr As System.Resources.ResourceManager = New System.Resources.ResourceManager(ml_Resource_Name(), System.Reflection.Assembly.GetExecutingAssembly())

    '/// <remarks>
    '/// These paths are relative to the RootNamespace in AssemblyInfo.vb
    '/// including cultures without extension (e.g. "en-us", "fr", "ru" etc)
    '/// </remarks>
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}
    Private RootNamespace As String = "Basler.BESTCOMSPro.ShellLibrary"

#End Region

#Region " Functions "
    '''<summary>
    '''Recreate the name of the MLString resource file based on the 
    '''Assembly name.
    '''</summary>
    Private Function ml_Resource_Name() As String
        Dim Name As String

        Name = System.Reflection.Assembly.GetExecutingAssembly().GetName.Name

        'RULES:
        '   The default name of the resource file is AssemblyName.MultiLang
        '   Resource file names cannot contain spaces or dashes
        '       Spaces in the AssemblyName are replaced with underscores
        '       Dashes in the AssemblyName are replaced with underscores
        Name = Name.Replace(" "c, "_"c)
        Name = Name.Replace("-"c, "_"c)

        ' For an assembly named "Shell Lib-X" this gives "Shell_Lib_X.MultiLang".
        Return String.Format("{0}.MultiLang", Name)

    End Function

    ''' <summary>
    ''' IDs map to keys with a leading underscore, so 122 becomes "_122". A missing key or a failed
    ''' lookup returns text, which defaults to an empty string.
    ''' </summary>
    Public Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
        Dim result As String = Nothing
        Try
            result = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As Exception
            result = text

        End Try
        If result Is Nothing Then result = text
        Return result
    End Function

    ''' <summary>
    ''' Same lookup without a fallback. It never returns Nothing, only the resource or String.Empty.
    ''' </summary>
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
#End Region

End Module
