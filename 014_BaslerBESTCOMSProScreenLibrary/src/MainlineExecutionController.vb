' Builds a grid that shows, for each mainline block, whether mainline execution is set in the RAM,
' Flash and File configurations. InitializeController caches the application, the device plugin
' and the view, and it derives editability from the security level. InitializeGrid then fills a
' one-table DataSet with one row per mainline block and binds it to the view. Security changes
' recompute editability and refresh the grid, and Find passes search requests on to the view.
Imports System.IO
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.CustomControls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary

Public Class MainlineExecutionController
  Inherits BaseDataController
  Implements IFindController

  ''' <summary>
  ''' Each value is both a column index into a row array and, through its name, the source of that
  ''' column's header. The columns are added in enum order: FileEditable 0, Block_Name 1, RAM 2,
  ''' Flash 3, File 4.
  ''' </summary>
  Friend Enum MainColumns
    FileEditable = 0
    Block_Name = 1
    RAM
    Flash
    File
  End Enum

  Private _app As IApplication
  Private _plugin As IDeviceApp
  Private _view As MainlineExecutionView

  Private _referenceColumn As MainColumns = MainColumns.File

  Private _isEditable As Boolean = False

  Private _mlUtils As IMainlineViewUtils

  ''' <summary>
  ''' The utilities are fetched from the device plugin on first access when InitializeController did
  ''' not already set them.
  ''' </summary>
  Friend ReadOnly Property MainlineUtils() As IMainlineViewUtils
    Get
      If _mlUtils Is Nothing Then _mlUtils = _plugin.GetMainlineViewUtils
      Return _mlUtils
    End Get
  End Property

  Friend Property ReferenceColumn As MainColumns
    Get
      Return _referenceColumn
    End Get
    Set(ByVal value As MainColumns)
      _referenceColumn = value
    End Set
  End Property

  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, viewText As String)
    MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

    _app = app
    If TypeOf (app) Is IDeviceApp Then _plugin = TryCast(app, IDeviceApp)
    _view = TryCast(View, MainlineExecutionView)

    If _plugin IsNot Nothing Then _mlUtils = _plugin.GetMainlineViewUtils
    ' Security level 2 or higher allows editing.
    _isEditable = _app.SecurityLevel > 1

    InitializeGrid()
  End Sub

  Public Overrides Sub Destroy()
    _view.Close()
    MyBase.Destroy()
  End Sub

  Friend Sub RefreshGrid()

  End Sub

  Private Sub InitializeGrid()
    Dim ds As New DataSet
    Dim dt As New DataTable

    For Each col As MainColumns In [Enum].GetValues(GetType(MainColumns))
      dt.Columns.Add(GetColumnHeaderText(col.ToString))
    Next

    For Each b As Basler.BESTCOMSPro.ccTool.App.Block In _app.BlockList
      If b IsNot Nothing AndAlso b.IsMainline Then
        ' The array has one slot per enum member (five), so each cell is addressed by its
        ' MainColumns value.
        Dim s(CInt([Enum].GetValues(GetType(MainColumns)).Length) - 1) As String

        s(MainColumns.Block_Name) = b.BlockName
        ' RAM cells come from the Setup configuration, File cells from Settings and Flash cells
        ' from Logic.
        s(MainColumns.RAM) = GetExecutionStrategyDisplay(b, ConfigType.Setup)
        s(MainColumns.File) = GetExecutionStrategyDisplay(b, ConfigType.Settings)
        s(MainColumns.Flash) = GetExecutionStrategyDisplay(b, ConfigType.Logic)
        ' The cell is stored as "True" or "False" text. It is true only when the user may edit and
        ' the Settings strategy is not locked for mainline execution.
        s(MainColumns.FileEditable) = (_isEditable And Not b.get_ExecutionStrategy(ConfigType.Settings).IsMainLineExecuteLocked).ToString

        dt.Rows.Add(s)
      End If
    Next

    ds.Tables.Add(dt)
    _view.BindData(ds)
    _view.HideColumnFromUsers(MainColumns.FileEditable)
  End Sub

  Friend Sub Find(view As MainLibrary.BaseView, info As IFindInWindowApp.FindInfo) Implements IFindController.Find
    If TypeOf view Is MainlineExecutionView Then
      ' A cancelled search returns without touching the view.
      If info.FindCanceled Then Exit Sub

      _view.Find(info)
    End If
  End Sub

  Friend Function GetColumnHeaderText(ByVal item As String, Optional ByVal useShortName As Boolean = False) As String
    ' The default header is the enum name with underscores replaced by spaces, so Block_Name
    ' becomes "Block Name". The configuration columns instead get a localized label with the
    ' configuration name, or an empty name when none is set, unless useShortName is True.
    GetColumnHeaderText = Replace(item.ToString, "_", " ")

    Select Case item
      Case MainColumns.File.ToString
        If Not useShortName Then GetColumnHeaderText = String.Format(MLString.ml_string(1298, "File ({0})"), IIf(_app.FileConfigName IsNot Nothing, _app.FileConfigName, String.Empty))
      Case MainColumns.RAM.ToString
        If Not useShortName Then GetColumnHeaderText = String.Format(MLString.ml_string(1299, "RAM ({0})"), IIf(_app.RAMConfigName IsNot Nothing, _app.RAMConfigName, String.Empty))
      Case MainColumns.Flash.ToString
        If Not useShortName Then GetColumnHeaderText = String.Format(MLString.ml_string(1300, "Flash ({0})"), IIf(_app.FlashConfigName IsNot Nothing, _app.FlashConfigName, String.Empty))
    End Select
  End Function

  Friend Function GetExecutionStrategyDisplay(ByVal block As IBlock, ByVal configType As ConfigType) As String
    Dim ex As ExecutionStrategy = block.get_ExecutionStrategy(configType)

    ' Both plain and locked mainline execution show "X". Any other strategy shows "-".
    If ex.IsMainLineExecute Or ex.IsMainLineExecuteLocked Then
      Return "X"
    Else
      Return "-"
    End If
  End Function

  Friend Function GetBlock(ByVal blockname As String) As IBlock
    Return _app.BlockList.GetBlock(blockname)
  End Function

  Private Sub MainlineExecutionController_BeginInitialization() Handles MyClass.BeginInitialization
    If _view IsNot Nothing Then
      _view.uiGridView.RefreshData()
    End If
  End Sub

  Private Sub MainlineExecutionController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyClass.SecurityLevelChanged
    _isEditable = _app.SecurityLevel > 1
    _view.IsEditable = _isEditable

    _view.uiGridView.RefreshData()
  End Sub

  Friend GRID_EDITABLE_COLOR As Color = Color.White

  Friend GRID_NON_EDITABLE_COLOR As Color = Color.Gray
End Class
