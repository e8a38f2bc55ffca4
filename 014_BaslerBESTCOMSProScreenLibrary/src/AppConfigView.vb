' Declares the fields, settings keys, constructor and teardown for a settings view that implements
' IPrintable. The view is built around a DevExpress master grid (uiData with uiDataGridView) and a
' detail grid view, and each grid view has its own AutoHeightHelper. The view owns a controller, a
' user-definitions DataTable and an empty repository item. Dispose releases all of these, along
' with the designer components, before the base class is disposed.
Imports DevExpress.XtraEditors.Repository
Imports Basler.BESTCOMSPro.MainLibrary
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Columns
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports System.Data
Imports Basler.BESTCOMSPro.ScreenLibrary.AppConfigController
Imports DevExpress.Data.Filtering
Imports DevExpress.Data
Imports DevExpress.Utils
Imports Basler.BESTCOMSPro.Utilities.DevExpressHelpers
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AppConfigView
    Inherits BaseSettingsView
    Implements IPrintable

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuFindInWindow As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ControlContainer2 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents uiDataGridView As DevExpress.XtraGrid.Views.Grid.GridView

    Friend WithEvents uiData As DevExpress.XtraGrid.GridControl
    Private WithEvents uichkSelectedRefresh As DevExpress.XtraEditors.CheckEdit
    Private WithEvents uiBlockGroupFilters As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiExport As DevExpress.XtraBars.BarButtonItem

#Region "Constants"
    ''' <summary>
    ''' Upper bounds for column widths: master-grid columns may grow wider (330) than detail-grid
    ''' columns (200).
    ''' </summary>
    Private Const DETAIL_MAX_COLUMN_WIDTH As Integer = 200
    Private Const MASTER_MAX_COLUMN_WIDTH As Integer = 330
#End Region

    ''' <summary>
    ''' Raised through the IPrintable contract, using the handler delegate that interface declares.
    ''' </summary>
    Public Event ReportProgress As IPrintable.ReportProgressEventHandler Implements IPrintable.ReportProgress

    Private _controller As AppConfigController

    ''' <summary>
    ''' Starts True, so grid refreshes are allowed until something clears the flag.
    ''' </summary>
    Private _allowGridRefresh As Boolean = True

    ''' <summary>
    ''' ReadOnly rather than Const because a Color structure cannot be a constant. These values are
    ''' background colours that tell editable cells from non-editable ones.
    ''' </summary>
    Private ReadOnly EDITABLE_COLOR As Color = Color.White
    Private ReadOnly NON_EDITABLE_COLOR As Color = Color.LightGray
    Private _app As IApplication
    Private _findApp As IFindInWindowApp
    Private _deviceApp As IDeviceApp

    Private _currentHitInfo As GridHitInfo = Nothing

    ''' <summary>
    ''' Created empty at construction, so callers can add or clear entries without first checking
    ''' for Nothing.
    ''' </summary>
    Private _highlightedCells As List(Of Tuple(Of String, Integer, Integer)) = New List(Of Tuple(Of String, Integer, Integer))

    '<JIRA ID="BCP-1036">
    Private _initializing As Boolean

    ''' <summary>
    ''' Like _initializing, this starts as False because no assignment appears here.
    ''' </summary>
    Private _isEditingCell As Boolean
    '</JIRA ID="BCP-1036">

    Private _userDefsDataTable As New DataTable

    ''' <summary>
    ''' A single bare RepositoryItem owned by this view. Dispose releases it and sets it to Nothing.
    ''' </summary>
    Private _emptyRepositoryItem As New RepositoryItem '<JIRA ID="BCP-1213">

    ''' <summary>
    ''' Declared WithEvents so its events can be handled with Handles clauses. Dispose releases it
    ''' together with both AutoHeightHelper instances.
    ''' </summary>
    Private WithEvents uiDetailGridView As GridView
    Private uiDetailGridViewHelper As AutoHeightHelper
    Private uiDataGridViewHelper As AutoHeightHelper

#Region "Settings"
    ''' <summary>
    ''' Key strings for stored display settings. Changing a string changes which stored entry is
    ''' read or written.
    ''' </summary>
    Private Const REFERENCE_COLUMN As String = "ReferenceColumn"
    Private Const SHOW_OUTPUTS As String = "ShowOutputs"
    Private Const SHOW_FULL_NAMES As String = "ShowFullNames"
    Private Const SHOW_ENGINEER_UNITS As String = "ShowEngrUnits"
    Private Const SHOW_OUTPUT_USER_DESCR As String = "ShowOutputUserDescr"
    Private Const PRINT_EXPAND_ALL As String = "PrinterExpandAllRows"
    Private Const SHOW_SINGLE_TAB_ROW As String = "ShowSingleTabRow"

    ''' <summary>
    ''' Keys for the refresh mode, the refresh rate and the list of expanded blocks.
    ''' </summary>
    Private Const RAM_REFRESH_MODE As String = "RamRefreshMode"
    Private Const RAM_REFRESH_RATE As String = "SelectedRefreshRate"
    Private Const EXPANDED_BLOCKS As String = "ExpandedBlocks"

    ''' <summary>
    ''' Keys for the filter mode, the chosen filters and the sort order.
    ''' </summary>
    Private Const FILTER_MODE As String = "FilterMode"
    Private Const SELECTED_FILTERS As String = "SelectedFilters"
    Private Const SORT_ORDER As String = "SortOrder"
#End Region

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so the WithEvents fields are Nothing
    ''' until it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base Dispose still runs if disposing any owned object
        ' throws.
        Try
            ' Owned managed objects are released only on an explicit Dispose, when disposing is
            ' True, and not on the finalizer path.
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If

                ' Each owned object is set to Nothing after disposal, so a repeated Dispose call
                ' skips it through the IsNot Nothing checks.
                If _controller IsNot Nothing Then
                    _controller.Dispose()
                    _controller = Nothing
                End If

                If _userDefsDataTable IsNot Nothing Then
                    _userDefsDataTable.Dispose()
                    _userDefsDataTable = Nothing
                End If

                If _emptyRepositoryItem IsNot Nothing Then
                    _emptyRepositoryItem.Dispose()
                    _emptyRepositoryItem = Nothing
                End If

                If uiDetailGridView IsNot Nothing Then
                    uiDetailGridView.Dispose()
                    uiDetailGridView = Nothing
                End If
                If uiDetailGridViewHelper IsNot Nothing Then
                    uiDetailGridViewHelper.Dispose()
                    uiDetailGridViewHelper = Nothing
                End If
                If uiDataGridViewHelper IsNot Nothing Then
                    uiDataGridViewHelper.Dispose()
                    uiDataGridViewHelper = Nothing
                End If
            End If
        Finally
            ' Runs last, after all of this view's own objects have been released.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
