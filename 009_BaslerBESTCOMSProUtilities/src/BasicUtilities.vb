Imports System.Runtime.InteropServices
Imports System.Text
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' Reports installed framework versions and service packs by reading values under
''' HKEY_LOCAL_MACHINE. Every registry key is opened read-only and closed as soon as its one value
''' has been read.
''' </summary>
Public Class DotNetFrameworkDetection

#Region "External 32 bit and 64 bit Dlls"
  ' The following are from "Detecting .NET Framework Version and Service Pack Level on Windows XP Tablet PC and Media Center"
  Private Declare Auto Function GetSystemMetrics Lib "user32" (ByVal value As Integer) As Integer
#End Region

  ' Tablet PC and Media Center versions of MS Installer are different from desktop build.
  ' Must check for these versions.
  ' SM_TABLETPC = 86
  ' SM_MEDIACENTER = 87
  Private Const _SM_TABLETPC As Integer = 86
  Private Const _SM_MEDIACENTER As Integer = 87

  ' The following are for .NET Framework version 1.0 specific REG keys
  Private Const _NET_FX_10_REG_KEY_NAME As String = "Software\Microsoft\.NETFramework\Policy\v1.0"
  ''' <summary>
  ''' Under Policy\v1.0 this is a value name, not a number. Any non-empty string stored under it
  ''' counts as 1.0 being installed.
  ''' </summary>
  Private Const _NET_FX_10_REG_KEY_VALUE As String = "3705"
  Private Const _NET_FX_10_SPx_MSI_REG_KEY_NAME As String = "Software\Microsoft\Active Setup\Installed Components\{78705f0d-e8db-4b2d-8193-982bdda15ecd}"
  Private Const _NET_FX_10_SPx_OCM_REG_KEY_NAME As String = "Software\Microsoft\Active Setup\Installed Components\{FDC11A6F-17D1-48f9-9EA3-9051954BAA24}"
  ''' <summary>
  ''' This value holds comma-separated fields. GetNetfx10SPLevel takes the fourth field as the
  ''' service pack level.
  ''' </summary>
  Private Const _NET_FX_10_SPx_REG_KEY_VALUE As String = "Version"

  ' The following are for .NET Framework version 1.1 specific REG keys
  Private Const _NET_FX_11_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v1.1.4322"
  ''' <summary>
  ''' This is the same key as the install check, so the Install flag and the SP value are read
  ''' from one place.
  ''' </summary>
  Private Const _NET_FX_11_SPx_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v1.1.4322"
  Private Const _NET_FX_11_REG_KEY_VALUE As String = "Install"
  Private Const _NET_FX_11_SPx_REG_KEY_VALUE As String = "SP"

  ' The following are for .NET Framework version 2.0 specific REG keys
  Private Const _NET_FX_20_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v2.0.50727"
  Private Const _NET_FX_20_SPx_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v2.0.50727"
  Private Const _NET_FX_20_REG_KEY_VALUE As String = "Install"
  Private Const _NET_FX_20_SPx_REG_KEY_VALUE As String = "SP"

  ' The following are for .NET Framework version 3.0 specific REG keys
  Private Const _NET_FX_30_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v3.0\Setup"
  ''' <summary>
  ''' Unlike the other versions, the 3.0 install flag is read from the Setup subkey, while the SP
  ''' value comes from its parent key.
  ''' </summary>
  Private Const _NET_FX_30_SPx_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v3.0"
  Private Const _NET_FX_30_REG_KEY_VALUE As String = "InstallSuccess"
  Private Const _NET_FX_30_SPx_REG_KEY_VALUE As String = "SP"

  ' The following are for .NET Framework version 3.5 specific REG keys
  Private Const _NET_FX_35_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v3.5"
  Private Const _NET_FX_35_SPx_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v3.5"
  Private Const _NET_FX_35_REG_KEY_VALUE As String = "Install"
  Private Const _NET_FX_35_SPx_REG_KEY_VALUE As String = "SP"

  ' The following are for .NET Framework version 4.0 specific REG keys
  Private Const _NET_FX_40Client_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v4\Client"
  Private Const _NET_FX_40Client_SPx_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v4\Client"
  Private Const _NET_FX_40Client_REG_KEY_VALUE As String = "Install"
  ''' <summary>
  ''' For 4.0 the service level is stored under "Servicing", not "SP".
  ''' </summary>
  Private Const _NET_FX_40Client_SPx_REG_KEY_VALUE As String = "Servicing"

  Private Const _NET_FX_40Full_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v4\Full"
  Private Const _NET_FX_40Full_SPx_REG_KEY_NAME As String = "Software\Microsoft\NET Framework Setup\NDP\v4\Full"
  Private Const _NET_FX_40Full_REG_KEY_VALUE As String = "Install"
  Private Const _NET_FX_40Full_SPx_REG_KEY_VALUE As String = "Servicing"

  ' The following are for .NET Framework version 4.5 and up specific REG keys
  Private Const _NET_FX_45Up_REG_KEY_NAME As String = "Release"
  ''' <summary>
  ''' GetVersions matches these Release numbers exactly. Two numbers map to 4.5.1 and two to 4.6.
  ''' Any other Release value adds no line to the report.
  ''' </summary>
  Private Const _NET_FX_45_KEY_VALUE As Int32 = 378389
  Private Const _NET_FX_451_Win81_KEY_VALUE As Int32 = 378675
  Private Const _NET_FX_451_Win7_KEY_VALUE As Int32 = 378758
  Private Const _NET_FX_452_KEY_VALUE As Int32 = 379893
  Private Const _NET_FX_46_KEY_VALUE As Int32 = 393297
  Private Const _NET_FX_46_Win10_KEY_VALUE As Int32 = 393295

  Public Event UpdateLog(ByVal message As String)

#Region "Routines to find which versions of the .NET Framework are installed"

  ''' <summary>
  ''' Routine to detect the installed versions of the .NET Framework.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetVersions() As String
    Dim builder As New StringBuilder

    Dim _netFX10SPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 1.0 is not installed.
    Dim _netFX11SPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 1.1 is not installed.
    Dim _netFX20SPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 2.0 is not installed.
    Dim _netFX30SPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 3.0 is not installed.
    Dim _netFX35SPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 3.5 is not installed.
    Dim _netFX40ClientSPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 4.0 Client is not installed.
    Dim _netFX40FullSPLevel As Integer = -1 ' Initialize to -1 to indicate that .NET Framework 4.0 Full is not installed.

    ' Check whether .NET Framework version 1.0 is installed
    Dim _isNetfx10Installed As Boolean = IsNetfx10Installed()

    ' Check whether .NET Framework version 1.1 is installed
    Dim _isNetfx11Installed As Boolean = IsNetfx11Installed()

    ' Check whether .NET Framework version 2.0 is installed
    Dim _isNetfx20Installed As Boolean = IsNetfx20Installed()

    ' Check whether .NET Framework version 3.0 is installed
    Dim _isNetfx30Installed As Boolean = IsNetfx30Installed()

    ' Check whether .NET Framework version 3.5 is installed
    Dim _isNetfx35Installed As Boolean = IsNetfx35Installed()

    ' Check whether .NET Framework version 4.0 Client is installed
    Dim _isNetfx40ClientInstalled As Boolean = IsNetfx40ClientInstalled()

    ' Check whether .NET Framework version 4.0 Full is installed
    Dim _isNetfx40FullInstalled As Boolean = IsNetfx40FullInstalled()

    builder.Append(MLString.ml_string(52, "======= .NET Framework Installation ======== "))

    ' Each version is handled on its own, so several lines can appear together, such as 2.0, 3.5
    ' and 4.0 Full.
    If (_isNetfx10Installed) Then

      ' .NET Framework version 1.0 is installed
      ' Get more detailed information about .NET Framework version 1.0 Service Pack installation
      _netFX10SPLevel = GetNetfx10SPLevel()
      If _netFX10SPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(53, ".NET Framework 1.0 SP{0} is installed."), _netFX10SPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(54, ".NET Framework 1.0 is installed with no service packs."))
      End If

    End If

    If (_isNetfx11Installed) Then

      ' .NET Framework version 1.1 is installed
      ' Get more detailed information about .NET Framework version 1.1 Service Pack installation
      _netFX11SPLevel = GetNetfx11SPLevel()
      If _netFX11SPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(56, ".NET Framework 1.1 SP{0} is installed."), _netFX11SPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(57, ".NET Framework 1.1 is installed with no service packs."))
      End If

    End If

    If (_isNetfx20Installed) Then

      ' .NET Framework version 2.0 is installed
      ' Get more detailed information about .NET Framework version 2.0 Service Pack installation
      _netFX20SPLevel = GetNetfx20SPLevel()
      If _netFX20SPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(181, ".NET Framework 2.0 SP{0} is installed."), _netFX20SPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(182, ".NET Framework 2.0 is installed with no service packs."))
      End If

    End If

    If (_isNetfx30Installed) Then

      ' .NET Framework version 3.0 is installed
      ' Get more detailed information about .NET Framework version 3.0 Service Pack installation
      _netFX30SPLevel = GetNetfx30SPLevel()
      If _netFX30SPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(184, ".NET Framework 3.0 SP{0} is installed."), _netFX30SPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(185, ".NET Framework 3.0 is installed with no service packs."))
      End If

    End If

    If (_isNetfx35Installed) Then

      ' .NET Framework version 3.5 is installed
      ' Get more detailed information about .NET Framework version 3.5 Service Pack installation
      _netFX35SPLevel = GetNetfx35SPLevel()
      If _netFX35SPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(187, ".NET Framework 3.5 SP{0} is installed."), _netFX35SPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(188, ".NET Framework 3.5 is installed with no service packs."))
      End If

    End If

    If (_isNetfx40ClientInstalled) Then

      ' .NET Framework version 4.0 Client is installed
      ' Get more detailed information about .NET Framework version 4.0 Client Service Pack installation
      _netFX40ClientSPLevel = GetNetfx40ClientSPLevel()
      If _netFX40ClientSPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(190, ".NET Framework 4.0 Client SP{0} is installed."), _netFX40ClientSPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(191, ".NET Framework 4.0 Client is installed with no service packs."))
      End If

    End If

    If (_isNetfx40FullInstalled) Then

      ' .NET Framework version 4.0 Full is installed
      ' Get more detailed information about .NET Framework version 4.0 Full Service Pack installation
      _netFX40FullSPLevel = GetNetfx40FullSPLevel()
      If _netFX40FullSPLevel > 0 Then
        ' One or more service packs are installed
        builder.Append(vbCrLf & String.Format(MLString.ml_string(193, ".NET Framework 4.0 Full SP{0} is installed."), _netFX40FullSPLevel))
      Else
        ' No service packs are installed (service pack level is 0 or -1 )
        builder.Append(vbCrLf & MLString.ml_string(194, ".NET Framework 4.0 Full is installed with no service packs."))
      End If

      ' .NET Framework version 4.5+ is installed?  If so, check specific version
      Dim _netFX45UpLevel As Integer = GetNetfx45andUpLevel()
      ' GetNetfx45andUpLevel returns -1 when the key or the value is absent, so no 4.5+ line is
      ' written in that case.
      If _netFX45UpLevel > 0 Then
        ' One or more versions of net 4.5+ is installed
        Select Case _netFX45UpLevel
          Case _NET_FX_45_KEY_VALUE
            builder.Append(vbCrLf & MLString.ml_string(289, ".NET Framework 4.5 is installed."))
          Case _NET_FX_451_Win81_KEY_VALUE, _NET_FX_451_Win7_KEY_VALUE
            builder.Append(vbCrLf & MLString.ml_string(290, ".NET Framework 4.5.1 is installed."))
          Case _NET_FX_452_KEY_VALUE
            builder.Append(vbCrLf & MLString.ml_string(291, ".NET Framework 4.5.2 is installed."))
          Case _NET_FX_46_Win10_KEY_VALUE, _NET_FX_46_KEY_VALUE
            builder.Append(vbCrLf & MLString.ml_string(292, ".NET Framework 4.6 is installed."))
        End Select
      End If

    End If

    Return builder.ToString()
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 1.0 is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx10Installed() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As String

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_10_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_10_REG_KEY_VALUE, String.Empty)
      _RegKey.Close()

      Return (_Version.Length > 0)
    End If
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 1.1 is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx11Installed() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_11_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_11_REG_KEY_VALUE, 0)
      _RegKey.Close()

      Return (_Version = 1)
    End If
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 2.0 is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx20Installed() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_20_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_20_REG_KEY_VALUE, 0)
      _RegKey.Close()

      Return (_Version = 1)
    End If
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 3.0 is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx30Installed() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_30_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_30_REG_KEY_VALUE, 0)
      _RegKey.Close()

      Return (_Version = 1)
    End If
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 3.5 is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx35Installed() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_35_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_35_REG_KEY_VALUE, 0)
      _RegKey.Close()

      Return (_Version = 1)
    End If
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 4.0 Client is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx40ClientInstalled() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_40Client_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_40Client_REG_KEY_VALUE, 0)
      _RegKey.Close()

      Return (_Version = 1)
    End If
  End Function

  ''' <summary>
  ''' Routine to detect whether .NET Framework version 4.0 Full is installed.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsNetfx40FullInstalled() As Boolean
    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_40Full_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return False
    Else
      _Version = _RegKey.GetValue(_NET_FX_40Full_REG_KEY_VALUE, 0)
      _RegKey.Close()

      Return (_Version = 1)
    End If
  End Function

#End Region

#Region "Routines to get installed service pack level for various .NET Framework"

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 1.0.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx10SPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _Version As String
    Dim _VersionParts As String()
    Dim _SPLevel As Integer

    ' Tablet PC and Media Center builds record the 1.0 service pack under a different component
    ' key than desktop builds, so the key has to be picked before it is read.
    If IsCurrentOSTabletOrMediaCenter() Then
      _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_10_SPx_OCM_REG_KEY_NAME, False)
    Else
      _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_10_SPx_MSI_REG_KEY_NAME, False)
    End If

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _Version = _RegKey.GetValue(_NET_FX_10_SPx_REG_KEY_VALUE, String.Empty)
      _RegKey.Close()

      If _Version.Length > 0 Then
        ' The fourth field is the service pack level. For example, a value of the form "a,b,c,2"
        ' gives 2.
        _VersionParts = Split(_Version, ",")
        If (_VersionParts.Length = 4) Then
          ' A non-numeric fourth field makes CInt throw out of this method.
          _SPLevel = CInt(_VersionParts(3))
          Return _SPLevel
        End If
      End If
    End If

    Return DefaultErrorValue
  End Function

  ''' <summary>
  ''' Routine to detect whether current OS is a Tablet PC or Media Center build.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function IsCurrentOSTabletOrMediaCenter() As Boolean
    ' A nonzero result for either metric is enough. OrElse means the Media Center metric is only
    ' queried when the Tablet PC metric returns 0.
    Return ((GetSystemMetrics(_SM_TABLETPC) <> 0) OrElse (GetSystemMetrics(_SM_MEDIACENTER) <> 0))
  End Function

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 1.1.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx11SPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _SPLevel As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_11_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _SPLevel = _RegKey.GetValue(_NET_FX_11_SPx_REG_KEY_VALUE, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _SPLevel
  End Function

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 2.0.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx20SPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _SPLevel As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_20_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _SPLevel = _RegKey.GetValue(_NET_FX_20_SPx_REG_KEY_VALUE, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _SPLevel
  End Function

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 3.0.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx30SPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _SPLevel As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_30_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _SPLevel = _RegKey.GetValue(_NET_FX_30_SPx_REG_KEY_VALUE, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _SPLevel
  End Function

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 3.5.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx35SPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _SPLevel As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_35_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _SPLevel = _RegKey.GetValue(_NET_FX_35_SPx_REG_KEY_VALUE, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _SPLevel
  End Function

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 4.0 Client.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx40ClientSPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _SPLevel As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_40Client_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _SPLevel = _RegKey.GetValue(_NET_FX_40Client_SPx_REG_KEY_VALUE, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _SPLevel
  End Function

  ''' <summary>
  ''' Routine to detect current service pack level for .NET Framework version 4.0 Full.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx40FullSPLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _SPLevel As Integer

    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_40Full_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      _SPLevel = _RegKey.GetValue(_NET_FX_40Full_SPx_REG_KEY_VALUE, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _SPLevel
  End Function

  ''' <summary>
  ''' Routine to detect FRAMEWORK 4.5 AND UP release and version level.
  ''' See https://msdn.microsoft.com/en-us/library/hh925568(v=vs.110).aspx for version information
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Shared Function GetNetfx45andUpLevel() As Integer
    Const DefaultErrorValue As Integer = -1

    Dim _RegKey As Microsoft.Win32.RegistryKey = Nothing
    Dim _KeyValue As Integer

    ' The key path is the same string as the v4\Full install key. Only the Release value
    ' differs.
    _RegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_NET_FX_40Full_SPx_REG_KEY_NAME, False)

    If _RegKey Is Nothing Then
      Return DefaultErrorValue
    Else
      ' When Release is absent the default -1 is returned, which the caller treats as no 4.5+
      ' release.
      _KeyValue = _RegKey.GetValue(_NET_FX_45Up_REG_KEY_NAME, DefaultErrorValue)
      _RegKey.Close()
    End If

    Return _KeyValue
  End Function

#End Region

End Class

''' <summary>
''' A class to hold a set of simple units such as "accumulator turns" or "seconds".
''' </summary>
''' <remarks></remarks>
Public Class EngineerUnits
  Implements IEngineerUnits

#Region "Data members"

  Private _Name As String
  Private _Offset As Int32
  Private _ScaleFactor As Single
  Private _Precision As Byte

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Default constructor.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    MyBase.New

    ' ScaleFactor 1.0 with Offset 0 leaves a value unchanged. It also matches the state that
    ' IsValid reports as uninitialized.
    Name = String.Empty
    ScaleFactor = 1.0
  End Sub ' New

  ''' <summary>
  ''' Copy constructor.
  ''' </summary>
  ''' <param name="engUnits"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal engUnits As IEngineerUnits)
    MyBase.New()

    ' Defaults are set first, then overwritten by the copied fields, so the result does not
    ' depend on these two lines.
    Name = String.Empty
    ScaleFactor = 1.0

    Dim other As IEngineerUnits = engUnits
    Name = other.Name
    Offset = other.Offset
    ScaleFactor = other.ScaleFactor
    Precision = other.Precision
    other = Nothing
  End Sub

#End Region

#Region "Public properties and methods"

  ''' <summary>
  ''' The name of the unit, for example, "Accumulator turns" or "Failures per day".
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Name() As String Implements IEngineerUnits.Name
    Get
      Return _Name
    End Get
    Set(ByVal value As String)
      _Name = value
    End Set
  End Property

  ''' <summary>
  ''' The amount to add to the value after the scale factor has been applied.
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Offset() As Integer Implements IEngineerUnits.Offset
    Get
      Return _Offset
    End Get
    Set(ByVal value As Integer)
      _Offset = value
    End Set
  End Property

  ''' <summary>
  ''' The amount to multiply the setting value by to convert the units to SI.
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ScaleFactor() As Single Implements IEngineerUnits.ScaleFactor
    Get
      Return _ScaleFactor
    End Get
    Set(ByVal value As Single)
      _ScaleFactor = value
    End Set
  End Property

  Public Property Precision() As Byte Implements IEngineerUnits.Precision
    Get
      Return _Precision
    End Get
    Set(ByVal value As Byte)
      _Precision = value
    End Set
  End Property

  ''' <summary>
  ''' Puts the object back into its initialized state.
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub Clear() Implements IEngineerUnits.Clear
    Name = String.Empty
    Offset = 0
    ScaleFactor = 1.0
    ' Byte.MinValue is 0, so all four fields end up at the same values as a freshly constructed
    ' object.
    Precision = Byte.MinValue
  End Sub

  ''' <summary>
  ''' Matches any IEngineerUnits, not only EngineerUnits. ScaleFactor is compared exactly as a
  ''' Single, so factors that differ only by rounding are unequal.
  ''' </summary>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If obj Is Nothing Then Return False

    Dim other As IEngineerUnits = TryCast(obj, IEngineerUnits)
    If other Is Nothing Then Return False

    Return Name = other.Name AndAlso Offset = other.Offset AndAlso ScaleFactor = other.ScaleFactor AndAlso Precision = other.Precision
  End Function

  ''' <summary>
  ''' Returns whether or not this object was initialized with data.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsValid() As Boolean Implements IEngineerUnits.IsValid
    Return Not String.IsNullOrEmpty(Name) OrElse _
            Offset <> 0 OrElse ScaleFactor <> 1.0 OrElse Precision <> Byte.MinValue
  End Function


#End Region ' Public properties and methods

#Region "Friend methods"

  ''' <summary>
  ''' Applies the scale factor to the passed value.
  ''' </summary>
  ''' <param name="value"></param>
  ''' <returns>The scaled value.</returns>
  ''' <remarks></remarks>
  Friend Function ApplyScaleFactor(ByVal value As NumericValue) As Single Implements IEngineerUnits.ApplyScaleFactor
    ' FloatValue is kept only for the Float type. Every other data type uses IntegerValue
    ' converted to Single. Integers above 2^24 can lose precision in that conversion, for
    ' example 16777217 becomes 16777216.
    Dim scaledValue As Single = value.FloatValue
    Select Case value.DataType
      Case IODataType.Float
        ' Do nothing
      Case Else
        scaledValue = value.IntegerValue
    End Select

    ' The offset is added before scaling. For example, the integer 100 with Offset 5 and
    ' ScaleFactor 0.1 gives (100 + 5) * 0.1 = 10.5.
    Return (scaledValue + Offset) * ScaleFactor
  End Function

  ''' <summary>
  ''' Returns a string that includes the number and the units.  For example: "1.23 sec"
  ''' </summary>
  ''' <param name="value"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Friend Function GetStringValue(ByVal value As NumericValue) As String
    Dim scaledValue As Single = ApplyScaleFactor(value)
    ' The "N" format uses the current culture and adds group separators. For example, with
    ' Precision 2, 1234.5 shows as "1,234.50" under an English culture.
    Dim formatString As String = String.Concat("N", Precision)
    ' There is no space before the unit name. For example, the result is "10.50(sec)".
    Return String.Format("{0}({1})", scaledValue.ToString(formatString), Name)
  End Function

#End Region 'Friend methods

End Class

''' <summary>
''' Holds only shared members. The private constructor stops callers from creating an instance.
''' </summary>
Public NotInheritable Class EventUtils
  'provides functions used to write to the log file and windows event logs.

  Private Shared _debugLevel As DebugLevel = Basler.BESTCOMSPro.Utilities.DebugLevel.Minimal
  Private Shared _debugBridgeCommunications As Boolean = False
  Private Shared _debugCommunications As Boolean = False

  'Allow this class to be used, but not created using 'New'
  Private Sub New()

  End Sub

  ''' <summary>
  ''' A table that is Nothing is ignored.
  ''' </summary>
  Public Shared Sub AddDataTableToEventLog(ByVal table As DataTable)
    If table IsNot Nothing Then
      Dim result As StringBuilder = New StringBuilder
      Dim writer As IO.StringWriter = New IO.StringWriter(result)
      ' DiffGram mode writes both current and original row versions, so pending edits show up in
      ' the log.
      table.WriteXml(writer, XmlWriteMode.DiffGram)

      ' This goes through Trace, not the TracerX logger used by the other methods. The indent
      ' level is restored afterwards so later Trace output is not shifted.
      Trace.IndentLevel += 1
      Trace.WriteLine(String.Format("DataTable {0}", table.TableName))
      Trace.WriteLine(result.ToString)
      Trace.IndentLevel -= 1
    End If
  End Sub

  Public Shared Sub AddEventToEventLog(ByVal message As String)
    Basler.TracerX.Logger.Current.Verbose(message)
  End Sub

  ''' <summary>
  ''' Writes an exception to the text log (and possibly the event log) according to the provided filtering rules.
  ''' </summary>
  ''' <param name="ex"></param>
  ''' <param name="addStackTrace">This parameter is no longer used.</param>
  ''' <remarks></remarks>
  Public Shared Sub AddExceptionToEventLog(ByVal ex As Exception, Optional ByVal addStackTrace As Boolean = False)
    ' The whole exception object is passed to the logger. addStackTrace has no effect on what is
    ' written.
    Basler.TracerX.Logger.Current.Error(ex)
  End Sub

  Public Shared Sub AddEventForTesting(ByVal message As String)
    'this is a temporary method to add an event to the event log to
    'test that it works on the WIN2K machines
    Basler.TracerX.Logger.Current.Verbose(message)
  End Sub

  Public Shared Sub AddException(ByVal ex As Exception)
    ' The True flag is ignored by AddExceptionToEventLog, so this logs the same as calling it
    ' directly.
    AddExceptionToEventLog(ex, True)
  End Sub

  Public Shared Sub AddError(ByVal message As String)
    Basler.TracerX.Logger.Current.Error(message)
  End Sub

  Public Shared Sub AddWarning(ByVal message As String)
    Basler.TracerX.Logger.Current.Warn(message)
  End Sub

  Public Shared Sub AddInfo(ByVal message As String)
    Basler.TracerX.Logger.Current.Info(message)
  End Sub

  ''' <summary>
  ''' These settings are shared, process-wide values. A change here is seen by every caller.
  ''' </summary>
  Public Shared Property DebugBridgeCommunications() As Boolean
    Get
      Return _debugBridgeCommunications
    End Get
    Set(ByVal value As Boolean)
      _debugBridgeCommunications = value
    End Set
  End Property

  Public Shared Property DebugCommunications() As Boolean
    Get
      Return _debugCommunications
    End Get
    Set(ByVal value As Boolean)
      _debugCommunications = value
    End Set
  End Property

  Public Shared Property DebugLevel() As DebugLevel
    Get
      Return _debugLevel
    End Get
    Set(ByVal value As DebugLevel)
      _debugLevel = value
    End Set
  End Property

End Class
