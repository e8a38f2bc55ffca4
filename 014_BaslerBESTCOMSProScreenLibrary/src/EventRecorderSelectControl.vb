Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' This node selection control is for the event recorder.
''' </summary>
''' <remarks></remarks>
Public Class EventRecorderSelectControl
    Inherits EZSelectBlockNodeThin

#Region "Member"
    ''' <summary>
    ''' The input output port
    ''' </summary>
    ''' <remarks></remarks>
    Private _port As IBlockIO
    ''' <summary>
    ''' The dx block holding information that is bound
    ''' </summary>
    ''' <remarks></remarks>
    Private _dxBlock As DXBlock
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Initializes controls based on the specified DXBlock
    ''' </summary>
    ''' <param name="iapp">Interface to the application in order to send DataExchange messages</param>
    ''' <param name="cfg">Calling configuration so it knows if it is initializing the relays or 
    ''' the logic block in PLC+</param>
    ''' <param name="dxChanged">The notification delegate for when datebase values change (transmit/receive pairs)</param>
    ''' <param name="dxLogBlock">The event register block</param>
    ''' <remarks></remarks>
    Public Overrides Sub DXInitControl(ByVal iapp As MainLibrary.IApplication, ByVal cfg As ConfigType, ByVal dxChanged As MainLibrary.EZDataExchangeSettings.DXControlDataChanged, ByVal dxLogBlock As MainLibrary.DXBlock)
        ' Kept so the assignment dialog can pass this block's configuration type. The dialog reads
        ' it directly, so DXInitControl must run before it opens.
        _dxBlock = dxLogBlock
        MyBase.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)
    End Sub

    ''' <summary>
    ''' Sets Binding to the control
    ''' </summary>
    ''' <param name="port">Interface to the IO port that will be used to binding</param>
    ''' <remarks></remarks>
    Public Overrides Sub DXSetBinding(ByVal port As IBlockIO)
        ' Kept as the port the assignment dialog edits. Before DXSetBinding runs, the dialog
        ' receives Nothing.
        _port = port
        MyBase.DXSetBinding(port)
    End Sub

    ''' <summary>
    ''' Show The Assignment Dialog
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ShowAssignmentDialog()

        ' The dialog opens with the dynamic-assignment warning turned off. Using disposes it once
        ' the modal call returns.
        Using assignmentDialog As New AssignInputDialog() With {.IgnoreDynamicAssignmentWarning = True}
            assignmentDialog.ShowDialog(Me, Me.App, _port, _dxBlock.ConfigurationType)
        End Using
    End Sub
#End Region
End Class
