''' <summary>
''' The multi-language module to help with language translations
''' </summary>
''' <remarks></remarks>
Module MLString

    ''' <summary>
    ''' Being non-empty, this makes the resource base name
    ''' "Basler.BESTCOMSPro.DataLoggers.MultiLang". The embedded resource must carry that name.
    ''' </summary>
    Private RootNamespace As String = "Basler.BESTCOMSPro.DataLoggers"
    Private ResMgr As System.Resources.ResourceManager

    ''' <summary>
    ''' List of all countries and cultures that are supported by this project
    ''' </summary>
    ''' <remarks></remarks>
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}

    ''' <summary>
    ''' Module constructor, it is executed on the first use of the module
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        'If you are using this multi-language module for a class library instead of a regular DLL 
        'project, the namespace will contain periods and the default namespace won't do. Use 'RootNamespace' instead
        If (RootNamespace.Length > 0) Then
            ' Looks in the assembly holding this module, with the usual fallback to the neutral
            ' culture.
            ResMgr = New System.Resources.ResourceManager(RootNamespace & ".MultiLang", System.Reflection.Assembly.GetExecutingAssembly)
        Else
            ResMgr = New System.Resources.ResourceManager("MultiLang", System.Reflection.Assembly.GetExecutingAssembly)
        End If
    End Sub

    ''' <summary>
    ''' Manually change language/localization settings. Currently not used, but could potentially be used for testing
    ''' </summary>
    ''' <param name="ci">The culture (language code or country/language combination) to use</param>
    ''' <remarks></remarks>
    Public Sub ml_UseCulture(ByVal ci As System.Globalization.CultureInfo)
        ' Affects only the calling thread. Lookups on other threads keep their own UI culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
    End Sub

    ''' <summary>
    ''' Used to look up the string that matches the given string ID from the appropriate language database
    ''' </summary>
    ''' <param name="StringID">The string ID to look up</param>
    ''' <param name="Text">Text to use as a default value if the string cannot be resolved</param>
    ''' <returns>A language string for the associated string ID or else the provided default text if a language string cannot be found</returns>
    ''' <remarks>Language strings should have been entered through the MultiLanguage Editor and they get stored in the Resources folder 
    ''' and  MultiLang.resources</remarks>
    Public Function ml_string(ByVal StringID As Integer, Optional ByVal Text As String = "") As String
        Dim result As String = ml_resource(StringID)
        ' An empty translation counts as missing. Without a Text argument, the caller gets an
        ' empty string.
        If String.IsNullOrEmpty(result) Then
            Return Text
        End If
        Return result
    End Function

    ''' <summary>
    ''' Used to look up a string from the language resource database
    ''' </summary>
    ''' <param name="StringID">The string ID to look up</param>
    ''' <returns>A language string for the associated string ID using the current Thread CurrentUICulture</returns>
    ''' <remarks>This function is called automatically when the ml_string function is called and can be used directly as well</remarks>
    Public Function ml_resource(ByVal StringID As Integer) As String
        ' The key is an underscore plus the ID, so ID 1234 reads "_1234". This returns Nothing
        ' when no culture has the key.
        Return ResMgr.GetString("_" & StringID.ToString())
    End Function

End Module
