Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization
Imports System.Threading

Friend Module MLString

    Dim RootNamespace As String = "Basler.BESTCOMSPro.ECM2"

    ' Remove this line if you don't want Translation Management to be able to add new supported cultures, or to remove all support from a culture.
    Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}

    Private ResMgr As System.Resources.ResourceManager

    Sub New()
        If RootNamespace.Length > 0 Then
            ResMgr = New System.Resources.ResourceManager(RootNamespace & ".MultiLang", System.Reflection.Assembly.GetExecutingAssembly)
        Else
            ResMgr = New System.Resources.ResourceManager("MultiLang", System.Reflection.Assembly.GetExecutingAssembly)
        End If
    End Sub

    Public Sub ml_UseCulture(ByVal ci As CultureInfo)
        ' Sets the culture for the calling thread only. Lookups made on other threads keep their
        ' own culture.
        Thread.CurrentThread.CurrentUICulture = ci
    End Sub

    Public Function ml_string(ByVal StringID As Integer, Optional ByVal Text As String = "") As String
        Return If(ml_resource(StringID), Text)
    End Function

    Public Function ml_resource(ByVal StringID As Integer) As String
        ' Resource names are the ID prefixed with an underscore, so 42 looks up "_42". A missing
        ' name returns Nothing.
        Return ResMgr.GetString("_" & StringID.ToString)
    End Function

End Module
