' Holds the Show entry point and helpers for a form that presents a difference report between a
' left and a right configuration source. Show creates and initializes a fresh controller, restores
' the filter checkboxes from saved user settings, loads the window icon from another assembly and
' then displays the form. IsBlockExpanded maps a block to its grid row to read its expand state.
' UpdateCaptions labels the left and right bands from the current LeftFilename and RightFilename
' values.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Partial Friend Class DifferenceReportView
    Inherits System.Windows.Forms.Form

    Private WithEvents colPortDifferenceExists As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private WithEvents colBlockDifference As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn

#Region "'Properties'"
    Public Property LeftConnectionType As ConfigFileCompareController.CompareSources
    Public Property LeftConnectionSource As IConnectionParms
    Public Property LeftFilename As String
    Public Property RightConnectionType As ConfigFileCompareController.CompareSources
    Public Property RightConnectionSource As IConnectionParms
    Public Property RightFilename As String
    Public Property SecurityLevel As SecurityLevel
#End Region

#Region "Public Methods"
    '''-----------------------------------------------------------------------
    ''' <summary>
    ''' Shows the difference report form
    ''' </summary>
    ''' <remarks>
    ''' The form should initialize itself from the user settings
    ''' </remarks>
    '''-----------------------------------------------------------------------
    Friend Shadows Sub Show(owner As System.Windows.Forms.IWin32Window)
        ' Because this method Shadows Form.Show, calling Show through a Form-typed reference skips
        ' this initialization entirely.
        Using log.VerboseCall()

            ' Every call replaces any earlier controller, so state kept by a previous controller
            ' is not carried over.
            _controller = New DifferenceReportController
            _controller.Initialize(Me)
            uiShowDifferencesOnly.Checked = UserSettings.Get.ConfigFileCompare.ShowDifferencesOnly
            uiIgnoreAssgmtDiff.Checked = UserSettings.Get.ConfigFileCompare.IgnoreAssignmentDifferences
            uiIgnoreExecStrategyDiff.Checked = UserSettings.Get.ConfigFileCompare.IgnoreExecutionStrategyDifferences
            uiIgnoreUserDescDiff.Checked = UserSettings.Get.ConfigFileCompare.IgnoreUserDescriptionDifferences

            ' Assembly.Load by name throws if that assembly cannot be found, so the form would not
            ' be shown.
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.Load("Basler.BESTCOMSPro.MainLibrary")
            Me.Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico", asm)
            asm = Nothing

            MyBase.Show(owner)
        End Using
    End Sub

#End Region

#Region "Internal Methods"
    Friend Function IsBlockExpanded(blockNumber As Integer, blockName As String) As Boolean
        ' FindIndex returns -1 when no block matches both number and name; otherwise the list
        ' position is used as the data source index.
        Dim row As Integer = Me.ConfigDifferences.BlockDifferences.ToList.FindIndex(Function(b) b.BlockNumber = blockNumber AndAlso b.BlockName = blockName)
        ' The data source index is converted to the grid's row handle, which can differ from it
        ' when the view is sorted.
        Dim handle As Integer = Me.uiReportData.GetRowHandle(row)
        Return Me.uiReportData.GetMasterRowExpanded(handle)
    End Function

    Friend Sub UpdateCaptions(leftControllerType As String, rightControllerType As String)
        uiLeftSettingsBand.Caption = System.IO.Path.GetFileName(LeftFilename) & " (" & leftControllerType & ")"
        uiLeftPortSettings.Caption = System.IO.Path.GetFileName(LeftFilename) & " (" & leftControllerType & ")"
        uiBlockInfoLeftBand.Caption = System.IO.Path.GetFileName(LeftFilename) & " (" & leftControllerType & ")"
        uiRightSettingsBand.Caption = System.IO.Path.GetFileName(RightFilename) & " (" & rightControllerType & ")"
        uiRightPortSettings.Caption = System.IO.Path.GetFileName(RightFilename) & " (" & rightControllerType & ")"
        uiBlockInfoRightBand.Caption = System.IO.Path.GetFileName(RightFilename) & " (" & rightControllerType & ")"
    End Sub
#End Region


End Class
