Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The access levels of the monitor view's commands, on the program's security levels.
''' </summary>
Friend NotInheritable Class CommandLevel
    Friend Enum eSecurityLevel
        ''' <summary>Programming the device (the level listed as COE): exporting monitor data.</summary>
        eProgrammer = SecurityLevel.COE
    End Enum
End Class
