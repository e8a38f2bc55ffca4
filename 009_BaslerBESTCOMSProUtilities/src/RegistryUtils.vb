Imports Microsoft.Win32

''' <summary>
''' Methods dealing with the Windows registry
''' </summary>
'''<exclude />
Public NotInheritable Class RegistryUtils
    ''' <summary>
    ''' Every setting lives under this path in HKEY_CURRENT_USER, and a non-empty section name
    ''' becomes a subkey of it.
    ''' </summary>
    Public Const BASLEREGISTRYKEY As String = "Software\Basler Electric\BestcomsPro Shell"

    Private Sub New()
    End Sub

    Public Shared Sub SaveSetting(sectionName As String, keyName As String, settingValue As String)
        Dim keyLocation As String = BASLEREGISTRYKEY
        ' An empty section name writes directly to the base key.
        If sectionName.Length > 0 Then keyLocation &= "\" & sectionName
        Dim soft As RegistryKey = Registry.CurrentUser.OpenSubKey(keyLocation, True)
        ' CreateSubKey creates any missing parent keys along the path.
        If soft Is Nothing Then soft = Registry.CurrentUser.CreateSubKey(keyLocation)
        soft.SetValue(keyName, settingValue)
        soft.Close()
    End Sub

    ''' <summary>
    ''' Returns the stored text, or String.Empty when the key or value is missing. In that case an
    ''' empty value is written first, so later reads find it.
    ''' </summary>
    Public Shared Function GetSetting(sectionName As String, keyName As String) As String
        Dim setting As String = String.Empty

        Dim keyLocation As String = BASLEREGISTRYKEY
        If sectionName.Length > 0 Then keyLocation &= "\" & sectionName
        Dim soft As RegistryKey = Registry.CurrentUser.OpenSubKey(keyLocation, False)
        If soft Is Nothing Then
            SaveSetting(sectionName, keyName, String.Empty)
            soft = Registry.CurrentUser.OpenSubKey(keyLocation, False)
        End If

        Try
            ' GetValue returns Nothing for a missing value, and the resulting ToString failure is
            ' what leads to the Catch.
            setting = soft.GetValue(keyName).ToString
        Catch
            SaveSetting(sectionName, keyName, String.Empty)
        End Try
        If soft IsNot Nothing Then soft.Close()
        Return setting
    End Function


    ''' <summary>
    ''' Returns Nothing if the key is absent. The caller owns the returned key and must close it.
    ''' </summary>
    Public Shared Function GetKey(sectionName As String, Optional makeWriteable As Boolean = False) As RegistryKey
        Dim keyLocation As String = String.Empty

        keyLocation = BASLEREGISTRYKEY
        If sectionName.Length > 0 Then keyLocation &= "\" & sectionName
        Return Registry.CurrentUser.OpenSubKey(keyLocation, makeWriteable)
    End Function

End Class
