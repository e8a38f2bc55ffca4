' Connects a MemoryView to the base data controller. Initialization keeps the application and the
' view cast from the base View. Security level changes are passed on to the view, and this step is
' skipped when the base View is not a MemoryView, because TryCast then leaves the field Nothing.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

Public Class MemoryViewController
  Inherits BaseDataController

#Region "Fields"

  Private _app As IApplication
  Private _view As MemoryView

#End Region

#Region "Initialization"

  Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, viewText As String)
    MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

    _app = app
    _view = TryCast(View, MemoryView)

  End Sub

  Private Sub MemoryViewController_SecurityLevelChanged(newSecurityLevel As Integer) Handles Me.SecurityLevelChanged
    If Me._view IsNot Nothing Then
      Me._view.SecurityLevelChanged(newSecurityLevel)
    End If
  End Sub

#End Region

End Class
