''' <summary>
''' The fixed names and versions of this device program that ProgramData reports.
''' </summary>
Public Module ProgramConstants

   'version information for BESTCOMSPLUS
   Public Const DATAFILEVERSION As String = "VER=1"

   Public Const DATABASE_FILENAME As String = "DECS-2100.dat"

   ''' <summary>
   ''' The assembly that holds this program's controllers and views (Domain.NamespaceSearchList).
   ''' </summary>
   Public Const APP_NAME_SPACE As String = "Basler.BESTCOMSPro.DECS_2100"

   ''' <summary>
   ''' The Namespace declared in these files.
   ''' </summary>
   Public Const ROOT_NAME_SPACE As String = "Basler.BESTCOMSPro.DECS_2100"

End Module
