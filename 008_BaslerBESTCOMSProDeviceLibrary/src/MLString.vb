Imports System.Globalization
Imports System.Resources

''' <summary>
''' Helper class to quickly get a multi-language message.  Usage:
''' in your XXXException classes:
''' 
'''     ux = ml_string(n, "Default.")
''' 
'''       or
''' 
'''     ux = MLStr.[command] ...
''' 
''' And anywhere that you want to use multi-lang string, import or use the namespace,
''' then call like this:
''' 
'''     Dim s As String = MLString.ml_string(n, "Default.")
''' 
'''       or
''' 
'''     s = MultiLang.[command] ...
''' 
''' </summary>
''' <remarks></remarks>
Module MLString
    Private RootNamespace As String = "Basler.BESTCOMSPro.DeviceLibrary"
    Private ResMgr As ResourceManager

    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}

    Sub New()
        ' A non-empty RootNamespace gives the base name
        ' "Basler.BESTCOMSPro.DeviceLibrary.MultiLang", the same name the strongly typed MultiLang
        ' class uses.
        If RootNamespace.Length > 0 Then
            'Use this if the project default namespace is dropped from the beginning
            ResMgr = New ResourceManager(RootNamespace & ".MultiLang", Reflection.Assembly.GetExecutingAssembly)
        Else
            'Use this if the project default namespace is included.
            ResMgr = New ResourceManager("MultiLang", Reflection.Assembly.GetExecutingAssembly)
        End If

    End Sub

    ''' <summary>
    ''' This changes only the calling thread's UI culture. Lookups on other threads keep their own
    ''' culture.
    ''' </summary>
    Public Sub ml_UseCulture(ByVal ci As CultureInfo)
        Threading.Thread.CurrentThread.CurrentUICulture = ci
    End Sub

    Public Function ml_string(ByVal StringID As Int32, Optional ByVal Text As String = "") As String
        Return If(ml_resource(StringID), Text)
    End Function

#Region " MultiLanguage resource string items should appear in MultiLang.resx as ""_####.Text""."

    ''' <summary>
    ''' The key is "_" plus the number, e.g. 105 gives "_105". No culture is passed, so the current
    ''' thread's UI culture is used.
    ''' </summary>
    Public Function ml_resource(ByVal StringID As Int32) As String
        Return ResMgr.GetString("_" & StringID.ToString)
    End Function

#End Region

End Module
