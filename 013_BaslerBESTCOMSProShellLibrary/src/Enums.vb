#Region " Imports "

Imports System
Imports Basler.BESTCOMSPro
#End Region

#Region " ShellVersionCheckType Enumeration "

''' <summary>
''' Outcome of comparing a plugin's version with the shell's; Match means the two agree.
''' </summary>
Public Enum ShellVersionCheckType
    Match
    PluginOlder			' Older than Shell (Launch anyway, Inform user)
    PluginNewer			' Newer than Shell (Launch Shell Update)
End Enum
#End Region

#Region " PluginType Enumeration "

''' <summary>
''' Kind of plugin the shell loads: a version check or a device plugin.
''' </summary>
Public Enum PluginType
    VersionCheck
    DevicePlugin
End Enum

#End Region
