Imports System.Resources
Imports System.Globalization
Imports System.Reflection
Imports System.Threading

'-------------------------------------------------------------------------------------------------------------
'   Multi-Language Resources Module
'-------------------------------------------------------------------------------------------------------------
'   This module makes it easy to change the language of the BESTCOMS Plus application.
'   The default language can be set by changing the Culture property.
'     In the Solution Explorer, within the My Project folder, double click the Resources.resx file.
'     Then at the top of the Resources designer view, select from the Resources Language dropdown list.
'     Click the down arrow (ï¿½) next to the Add Resource button and select Add Existing File. Locate your
'     RESX file and choose Add to add your localized resources to the project.
'
'   The localized *.resx files should follow a naming pattern such as:
'   The default Multi-Language file pattern should be MultiLang."culture".resx (example: MultiLang.fr.resx) and have an associated designer *.vb file.
'   It is the ResourceManager that maps the current Thread.CurrentUICulture to the appropriate Resources file at runtime.
'   The CurrentUICulture is the value of the language which the program is currently running in.
'   RootNamespace holds the string of the Root Namespace that all BESTCOMS Plus applicaton files should use.
'  
'   Use this function to get any string value stored in the resource file:
'     _1 is the identifier key in the resource file. 1 is the number that represents the string. Use only digits as the key identifier. No alphanumeric.  
'
'-------------------------------------------------------------------------------------------------------------
Friend Module MLString
    ''' <summary>
    ''' The field initializers run before the module constructor, so this value is set when Sub New
    ''' reads it.
    ''' </summary>
    Private RootNamespace As String = "Basler.BESTCOMSPro.ScreenLibrary"
    Private ResMgr As ResourceManager


    ' The strings below are the names of the localized Resource files, which should follow this 
    ' pattern: MultiLang.<lang-string>.resx. 
    ' Edit the below string with the specific language names for the *.resx files in your application.
    '
    ' Resource files are NOT mapped to specific cultures using these names. It's the ResourceManager 
    ' that finds the best match. Therefore, you can use your own naming convention.
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}

    ''' <summary>
    ''' Module constructor: it runs once, before the first use of any member, so ResMgr is ready for
    ''' every lookup.
    ''' </summary>
    Sub New()
        'Set the ResourceManager to the proper namespace
        If RootNamespace.Length > 0 Then
            ' The base name must match the embedded MultiLang resources in this namespace, e.g.
            ' "Basler.BESTCOMSPro.ScreenLibrary.MultiLang".
            ResMgr = New ResourceManager(RootNamespace & ".MultiLang", Assembly.GetExecutingAssembly)
        Else
            ResMgr = New ResourceManager("MultiLang", Assembly.GetExecutingAssembly)
        End If
    End Sub

    ''' <summary>
    ''' Only the calling thread changes; lookups on other threads keep their own UI culture.
    ''' </summary>
    Public Sub ml_UseCulture(ByVal ci As CultureInfo)
        Thread.CurrentThread.CurrentUICulture = ci
    End Sub

    'String Resource
    Public Function ml_string(ByVal StringID As Integer, Optional ByVal Text As String = "") As String
        Return If(ml_resource(StringID), Text)
    End Function

    Public Function ml_resource(ByVal StringID As Integer) As String
        ' Keys are "_" plus the number, e.g. 212 becomes "_212". The lookup uses the current
        ' thread's UI culture, and a missing key returns Nothing.
        Return ResMgr.GetString("_" & StringID.ToString)
    End Function

End Module
