' Keeps a test injection screen tied to one switch test block and one SSE logic block, both
' created in InitializeController for the configuration current at that moment. When
' initialization ends, every TestInjectionControl anywhere in the view's control tree receives the
' switch test block, and the screen is updated. After each rules pass, the controller checks that
' the switch test block's INT_SIG input is assigned to the SSE block's EXC_SIG output. If it
' points elsewhere, the assignment is rewritten, and the outcome is stored on the switch test
' block for the current configuration. Two rule checks report whether the switch test block exists
' and whether its external signal is off, and the switch test block is disposed when the view
' closes.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

''' <summary>
''' The Test Injection Screen has controls that will automatically enable or disable
''' according to what action button is pressed.
''' </summary>
''' <remarks></remarks>

Public Class BaseTestInjectionController

#Region "Private Variables"
    Inherits BaseEZSettingsMeterController

    Private _switchTestBlock As SwitchTestBlock
    Private _sseBlock As SSE_LogicBlock
    Private _ignoreBlockConnectedWarning As Boolean

#End Region


#Region "Public Methods"

    Public Sub New()
        MyBase.New()
        _ignoreBlockConnectedWarning = False

    End Sub
    Protected Overrides Sub InitializeController(app As MainLibrary.IApplication, viewName As String, viewNameSuffix As String, viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)

        ' Both blocks start with the configuration type current at initialization;
        ' CheckInternalSignalConnected re-syncs them to whatever ConfigurationType holds when it
        ' runs.
        _switchTestBlock = New SwitchTestBlock(app, ConfigurationType)
        _sseBlock = New SSE_LogicBlock(app, ConfigurationType)


    End Sub

    ''' <summary>
    ''' Initializes the screen.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEndInitialization()
        MyBase.OnEndInitialization()

        'Scan all the controls and assign them their corresponding property/assignment
        Me.InitializeControls(View)
        Me.UpdateScreen()

    End Sub
    Protected Overrides Sub EndRunAllRules()

        MyBase.EndRunAllRules()

        'When this block is linked to a signal generator
        If _switchTestBlock IsNot Nothing Then
            ' The connection result is stored through the block's indexer for this configuration,
            ' so a FLASH configuration or a missing block records False.
            _switchTestBlock(ConfigurationType) = Me.CheckInternalSignalConnected

        End If
    End Sub

    ''' <summary>
    ''' Depth-first walk: a TestInjectionControl is initialized and its own children are still
    ''' visited, so test controls nested at any depth are reached.
    ''' </summary>
    Private Sub InitializeControls(ctl As System.Windows.Forms.Control)

        If TypeOf ctl Is TestInjectionControl Then
            CType(ctl, TestInjectionControl).Initialize(Me._switchTestBlock)
        End If

        If ctl.HasChildren Then
            For Each child As System.Windows.Forms.Control In ctl.Controls
                Me.InitializeControls(child)
            Next
        End If

    End Sub
    Private Function CheckInternalSignalConnected() As Boolean
        'Check that the INT_SIG input is assigned to the SSE EXC_SIG output


        Dim _result As Boolean = False
        If _switchTestBlock IsNot Nothing Then ' Test block may be missing 

            ' FLASH configurations are never checked or rewritten and always yield False.
            If Not ConfigurationType.Equals(ConfigType.FLASH) Then
                If _switchTestBlock.DoesBlockExist(ConfigurationType) Then
                    ' Syncs both blocks to the current configuration before their ports and
                    ' assignments are read.
                    _switchTestBlock.ConfigurationType = ConfigurationType
                    _sseBlock.ConfigurationType = ConfigurationType

                    Dim INT_SIG As IBlockIO = _switchTestBlock.GetPort(SwitchTestBlock.PortKeys.INT_SIG)
                    Dim _testintSIG As Assignment = _switchTestBlock.GetAssignment(SwitchTestBlock.PortKeys.INT_SIG)
                    Dim _sseExcSig As IBlockIO = _sseBlock.GetPort(SSE_LogicBlockKeys.EXC_SIG)

                    If _testintSIG IsNot Nothing Then
                        ' Assignments of any type other than IO are left untouched and yield
                        ' False.
                        If _testintSIG.Type = AssignmentType.IO Then
                            If _sseExcSig IsNot Nothing Then

                                ' The assignment counts as connected only when both the block
                                ' number and the IO number match the EXC_SIG port; for example,
                                ' block 5 port 2 compared against EXC_SIG on block 5 port 3
                                ' triggers a rewrite.
                                If Not _testintSIG.BlockNumber.Equals(CInt(_sseExcSig.ParentBlock.BlockNumber)) OrElse Not _testintSIG.PortNumber.Equals(CInt(_sseExcSig.IONumber)) Then
                                    Dim _assign As New Assignment(CInt(_sseExcSig.ParentBlock.BlockNumber), CInt(_sseExcSig.IONumber), _sseExcSig.Type)
                                    ' After a rewrite, the result is whether UpdateAssignment
                                    ' succeeded, not whether the old assignment was connected.
                                    _result = INT_SIG.UpdateAssignment(_assign, ConfigurationType)
                                Else
                                    _ignoreBlockConnectedWarning = False
                                    _result = True

                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return _result

    End Function


    Private Sub BaseTestInjectionController_ViewClosing() Handles Me.ViewClosing

        If _switchTestBlock IsNot Nothing Then _switchTestBlock.Dispose()

    End Sub

#End Region

#Region "Rule Checks"

    Private Function CheckRule_SwitchTestBlockExists(ruleid As String) As Boolean
        Dim _result As Boolean = False
        ' A null switch test block object fails this rule.
        If _switchTestBlock IsNot Nothing Then
            _result = _switchTestBlock.DoesBlockExist(ConfigurationType)

        End If
        Return _result

    End Function

    Private Function CheckRule_ExternalSignalMustBeDisabled(ruleID As String) As Boolean
        'Fails when the SWTEST_EXT_EN setting is enabled
        Dim _result As Boolean = True
        ' This rule passes when the block object is null or the block is absent from the
        ' configuration, so it reports only the external signal state.
        If _switchTestBlock IsNot Nothing Then
            If _switchTestBlock.DoesBlockExist(ConfigurationType) Then

                If _switchTestBlock.IsExternalSignalEnabled(ConfigurationType) Then
                    _result = False
                    Dim message As String = MLString.ml_string(324, "This function is not available when the External Test Injection signal is enabled (SWTEST_EXT_EN = True).")
                    Me.Rules.SetRuleMessage(ruleID, message)
                Else
                    _result = True
                End If
            End If
        End If

        Return _result

    End Function


#End Region

End Class
