Imports System.IO
Imports Microsoft.Win32

Namespace WindowsUtilities
    ''' <summary>
    ''' Facts about this computer for the About box, each as text. The maker and model come from
    ''' the firmware tables (the Windows registry or, elsewhere, /sys); unknown values are empty.
    ''' </summary>
    Public Class WindowsMachineInterface

        ''' <summary>
        ''' These initializers run once when the object is built, so each value stays fixed for the
        ''' object's lifetime.
        ''' </summary>
        Public ReadOnly Property ComputerName As String = Environment.MachineName
        ''' <summary>
        ''' The version string and the system directory are joined by "|", so a reader of this value
        ''' must split on that character.
        ''' </summary>
        Public ReadOnly Property OsName As String = Environment.OSVersion.VersionString & "|" & Environment.SystemDirectory
        Public ReadOnly Property OSVersion As String = Environment.OSVersion.Version.ToString()
        ''' <summary>
        ''' This reports whether the operating system is 64-bit, not whether the running process is.
        ''' </summary>
        Public ReadOnly Property SystemType As String = If(Environment.Is64BitOperatingSystem, "x64-based PC", "X86-based PC")
        Public ReadOnly Property WindowsDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        Public ReadOnly Property Manufacturer As String = Firmware("SystemManufacturer", "sys_vendor")
        Public ReadOnly Property Model As String = Firmware("SystemProductName", "product_name")

        ''' <summary>Bytes of memory, as a number.</summary>
        Public ReadOnly Property TotalPhysicalMemory As String
            Get
                Try
                    ' Unlike the other properties, this is read again on each get, and any
                    ' exception gives an empty string.
                    Return New Devices.ComputerInfo().TotalPhysicalMemory.ToString()
                Catch ex As Exception
                    Return String.Empty
                End Try
            End Get
        End Property

        ''' <summary>
        ''' On Windows NT the value comes from the registry key's named value. Elsewhere it comes
        ''' from the DMI file under /sys, trimmed of its surrounding whitespace and line break.
        ''' </summary>
        Private Shared Function Firmware(ByVal registryName As String, ByVal dmiName As String) As String
            Try
                If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                    Return CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\BIOS", registryName, String.Empty))
                End If
                Dim path As String = "/sys/class/dmi/id/" & dmiName
                Return If(File.Exists(path), File.ReadAllText(path).Trim(), String.Empty)
            Catch ex As Exception
                ' Any failure, such as denied access or an unreadable file, gives an empty string
                ' rather than an exception.
                Return String.Empty
            End Try
        End Function

    End Class
End Namespace
