Imports Basler.BESTCOMSPro.ShellLibrary
Imports Basler.BESTCOMSPro.ShellLibrary.Interfaces
''' <summary>
''' This version check class allows this version of BESTCOMSPlus to reject connections
''' to newer version DECSs that contain upgraded firmware.
''' </summary>
Public NotInheritable Class ShellVersionCheck
   Implements IVersionCheck

   ''' <summary>
   ''' Gets the name of this ShellComponent
   ''' </summary>
   Friend ReadOnly Property Name() As String Implements IVersionCheck.Name
      Get
         ' Same device name that ProgramData reports as DeviceName.
         Return "DECS-2100"
      End Get
   End Property

   ''' <summary>
   ''' Gets the Shell CC version that this shellcomponent is built for.
   ''' </summary>
   Friend ReadOnly Property ShellCCVersion() As Integer Implements IVersionCheck.ShellCCVersion
      Get
         ' Must match ProgramData.ShellCCVersion, which also returns 1.
         Return 1
      End Get
   End Property

End Class
