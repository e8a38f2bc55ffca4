' Declares the designer-side half of a form that presents a difference report between two sides,
' such as two files or connections. The fields are the bar items, grid bands, columns, button
' editors and tooltip controller that the form's layout uses, plus state the form keeps: a
' controller, two banded header extenders, a printing flag, a logger, a block group filter dialog
' and the selected and full sets of block groups. The constructor builds the controls through
' InitializeComponent. Dispose releases both the designer's component container and the filter
' dialog, which the container does not hold.
Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository

''' <summary>
''' Form that shows the differences in two files or connections
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DifferenceReportView
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods elsewhere in this partial class bind to their
    ''' events with Handles clauses instead of AddHandler calls.
    ''' </summary>
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiShowDifferencesOnly As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiIgnoreAssgmtDiff As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiIgnoreUserDescDiff As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiIgnoreExecStrategyDiff As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents colLeftOrder As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents colRightOrder As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents GridBand2 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiLeftPortSettings As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiRightPortSettings As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiBlockInfoLeftBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiBlockInfoRightBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiReportControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents uiReportData As DevExpress.XtraGrid.Views.BandedGrid.BandedGridView
    Friend WithEvents colLeftBlockGroupId As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents colRightBlockGroupId As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Friend WithEvents uiBlockGroupFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents uiFilterStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents GridBand1 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiLeftSettingsBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiRightSettingsBand As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents uiSplashScreenManager As DevExpress.XtraSplashScreen.SplashScreenManager
    Friend WithEvents uiDebugMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents uiLeftDetailReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiRightDetailReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiCopyRightButton As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents uiCopyLeftButton As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents uiReadonlyButtonEdit As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents uiTextReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents uiQuestionButton As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents uiToolTipController As DevExpress.Utils.ToolTipController

    ''' <summary>
    ''' Image file names are held as constants, so every use shares one spelling.
    ''' </summary>
    Const SAVE_IMAGE As String = "Save.png"
    Const ARROW_LEFT As String = "ArrowLeft.png"
    Const ARROW_RIGHT As String = "ArrowRight.png"

    Private _controller As DifferenceReportController
    Private _extender As BandedGridHeaderExtender
    Private _portGridExtender As BandedGridHeaderExtender
    ''' <summary>
    ''' Starts False, like any Boolean field, until the form sets it.
    ''' </summary>
    Private _isPrinting As Boolean

    ''' <summary>
    ''' This field initializer runs before the constructor body, so the logger already exists while
    ''' InitializeComponent runs.
    ''' </summary>
    Private ReadOnly log As Basler.TracerX.Logger = _
                       Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.DifferenceReportView")

    ''' <summary>
    ''' The dialog is kept in a field rather than in components, so Dispose has to release it
    ''' separately.
    ''' </summary>
    Private _blockGroupFilterDlg As BlockGroupFilterDialog
    ''' <summary>
    ''' Both block group sequences stay Nothing until assigned, so code reading them must allow for
    ''' that.
    ''' </summary>
    Private _selectedBlockGroups As IEnumerable(Of Utilities.BlockGroups.BlockGroup)
    Private _allBlockGroups As IEnumerable(Of Utilities.BlockGroups.BlockGroup)

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even when releasing a child object
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, and managed objects such
            ' as the container and dialog are left alone.
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                ' Clearing the field after disposal means a second Dispose call skips the dialog
                ' instead of disposing it again.
                If _blockGroupFilterDlg IsNot Nothing Then
                    _blockGroupFilterDlg.Dispose()
                    _blockGroupFilterDlg = Nothing
                End If
            End If
        Finally
            ' The base call runs in every case and releases the window handle and the form's own
            ' resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
