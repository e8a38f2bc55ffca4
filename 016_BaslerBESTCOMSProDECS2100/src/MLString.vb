' Looks up localized strings by numeric ID in the assembly's embedded MultiLang resource. Each ID
' becomes a key of an underscore plus the number. ml_string falls back to text supplied by the
' caller, and ml_resource falls back to an empty string.
Option Strict On
Option Explicit On

Imports System.Reflection

Module MLString
   Private Function ml_Resource_Name() As String
      Dim assemblyName As String = System.Reflection.Assembly.GetExecutingAssembly().GetName.Name

      ' Spaces and hyphens become underscores, so an assembly named "My-App" looks for
      ' "My_App.MultiLang".
      assemblyName = assemblyName.Replace(" "c, "_"c)
      assemblyName = assemblyName.Replace("-"c, "_"c)

      Return String.Format("{0}.MultiLang", assemblyName)
   End Function

   Public ResMgr As New System.Resources.ResourceManager(ml_Resource_Name(), System.Reflection.Assembly.GetExecutingAssembly())
   Public SupportedCultures() As String = {"en", "es", "fr", "ru", "en-JM"}
   Private RootNamespace As String = "Basler.BESTCOMSPro.DECS_2100"

   Public Function ml_string(ByVal stringID As Integer, Optional ByVal text As String = "") As String
      Dim retString As String = Nothing

      Try

         ' ID 42 becomes key "_42"; a missing key gives Nothing, which is replaced by text below,
         ' as is any lookup exception.
         retString = ResMgr.GetString(String.Format("_{0}", stringID))
      Catch ex As Exception
         retString = text
      End Try

      If retString Is Nothing Then
         retString = text
      End If

      Return retString
   End Function

   Public Function ml_resource(ByVal StringID As Integer) As String
      Dim retString As String = Nothing

      Try
         retString = ResMgr.GetString(String.Format("_{0}", StringID))

      Catch ex As Exception
         retString = String.Empty
      End Try

      If retString Is Nothing Then
         retString = String.Empty
      End If

      Return retString
   End Function

End Module
