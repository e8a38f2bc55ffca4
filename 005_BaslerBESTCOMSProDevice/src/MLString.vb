Imports System.Reflection
Imports System.Resources

''' <summary>
''' Localized strings of this assembly, looked up as "_{id}" in its MultiLang resources; the text
''' passed in is used when there is none.
''' </summary>
Friend Module MLString
    Public ResMgr As ResourceManager = New ResourceManager(Assembly.GetExecutingAssembly.GetName.Name.Replace(" "c, "_"c).Replace("-"c, "_"c) & ".MultiLang", Assembly.GetExecutingAssembly)

    Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
        Dim result As String = Nothing
        Try
            result = ResMgr.GetString(String.Format("_{0}", stringID))
        Catch ex As System.Exception
            result = text
        End Try
        If result Is Nothing Then
            result = text
        End If
        Return result
    End Function

End Module
