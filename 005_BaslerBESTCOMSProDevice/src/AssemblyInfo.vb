Option Explicit On

Imports System.Resources
Imports System.Reflection
Imports System.Runtime.CompilerServices

'General Information about an assembly is controlled through the 
'following attributes.  Change these values to modify the information
'associated with an assembly.
<Assembly: AssemblyTitle("")>
<Assembly: AssemblyDescription("Device API DLL Assembly")>
<Assembly: AssemblyCompany("Contoso Controls")>
<Assembly: AssemblyProduct("BESTCOMSPro")>
<Assembly: AssemblyCopyright("Copyright © Contoso Controls 2013")>
<Assembly: AssemblyTrademark("")>
<Assembly: AssemblyCulture("")>

'The CLSCompliant attribute specifies that the assembly is CLS compliant.  
<Assembly: CLSCompliant(True)> 

' ccTool (001) lists the device's CONFIG table entries (DeviceInfo.ConfigTable) for the settings screens.
<Assembly: InternalsVisibleTo("Basler.BESTCOMSPro.ccTool")>

<Assembly: AssemblyVersionAttribute("2.3.1.0")> 
