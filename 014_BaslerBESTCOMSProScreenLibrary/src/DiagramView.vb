' Declares controls, a print-progress event and private references for a settings view that shows
' a diagram and can be printed. The toolbar and context-menu items are WithEvents fields so
' handler methods can attach to them with Handles clauses.
Imports System.ComponentModel
Imports System.Threading
Imports DevExpress.Utils
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DiagramView
Inherits BaseSettingsView
Implements IPrintable

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control to any of these fields moves the attached
    ''' Handles-bound handlers to the new instance.
    ''' </summary>
    Friend WithEvents uiShowInvisblePorts As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents chkDynamicEdit As System.Windows.Forms.CheckBox
    Friend WithEvents tsRedrawInputConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiHideBlockParms As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents uiBlockRedrawAllConnections As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents uiEditComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiAddComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiRemoveComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents uiPrintSelectedToolstripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiPrintSelected As DevExpress.XtraBars.BarButtonItem

#Region "Events"

    ''' <summary>
    ''' Although Private, this event still fulfills IPrintable.ReportProgress, so outside code can
    ''' subscribe only through an IPrintable reference.
    ''' </summary>
    Private Event ReportProgress As IPrintable.ReportProgressEventHandler Implements IPrintable.ReportProgress

#End Region

#Region "Private Data"

    Private _controller As DiagramViewController
    Private _app As IApplication
    Private _deviceApp As IDeviceApp
    ''' <summary>
    ''' This is a plain Boolean that starts as False.
    ''' </summary>
    Private _cellClick As Boolean

#End Region

End Class
