Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary

Public Class BridgeStatusController
    Inherits BaseEZMeterController

    ' Enumeration for BCM_BLOCKS;
    ' used to pull block number out of view name suffix.
    Private Enum BCM_BLOCKS
        ''' <summary>
        ''' Values equal the view name suffix number, so BCM00 plus the index gives the name. For
        ''' example, suffix "7" gives "BCM07". An undefined value such as 16 turns into "16" through
        ''' ToString.
        ''' </summary>
        BCM00 = 0
        BCM01 = 1
        BCM02 = 2
        BCM03 = 3
        BCM04 = 4
        BCM05 = 5
        BCM06 = 6
        BCM07 = 7
        BCM08 = 8
        BCM09 = 9
        BCM10 = 10
        BCM11 = 11
        BCM12 = 12
        BCM13 = 13
        BCM14 = 14
        BCM15 = 15
    End Enum

    ' Local member variables
    Private BLOCK_DOES_NOT_EXIST_MSG As String = MLString.ml_string(453, "This screen is disabled because one or more blocks associated with the screen are not assigned to the current configuration")
    ''' <summary>
    ''' With an empty or non-numeric suffix, _blockName stays empty. UpdateScreen then skips every
    ''' control, because each ObjDefsKey is empty.
    ''' </summary>
    Private _blockIndex As Integer = 0
    Private _blockName As String = String.Empty
    Private _logicBlock As BCMDataBlock

    ' interface that the views will implement so they can respond when this controller calls into them to let it know what the block name is
    Friend Interface IBridgeStatusView
        Function GetViewBlockName() As String
    End Interface

    Protected Overrides Sub Initialize(app As MainLibrary.IApplication, viewNameSuffix As String, viewText As String, viewName As String, viewType As MainLibrary.TreeViewCollection.TreeViewLoadType, controllerName As String, templateName As String)
        MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)

        ' The block uses the configuration type current at initialization.
        _logicBlock = New BCMDataBlock(app, Me.ConfigurationType)

        ' Build the block name from the view name suffix
        If Not String.IsNullOrEmpty(viewNameSuffix) AndAlso Integer.TryParse(viewNameSuffix, _blockIndex) Then
            _blockName = CType(BCM_BLOCKS.BCM00 + _blockIndex, BCM_BLOCKS).ToString()
        End If

        ' All objects which derive from IObjDefs need to have their blockname set here
        For Each obj As IObjDefs In MyBase.GetAllViewControls(GetType(IObjDefs))
            If TypeOf obj Is IObjDefs Then
                CType(obj, IObjDefs).ObjDefsKey = _blockName
            End If
        Next

    End Sub

    Public Overrides Sub SetControlsEnabledProperty(ByVal enabled As Boolean)
        MyBase.SetControlsEnabledProperty(enabled)

        For Each obj As IObjDefs In MyBase.GetAllViewControls(GetType(IObjDefs))
            If TypeOf obj Is IObjDefs Then
                ' Since the values are grayed out, and when disabled the grey is a little light gray,
                ' the label is totally unreadable with that light gray and it makes it easier to read and a better statndard
                ' to go with the disabled look
                If TypeOf (obj) Is BaslerMeterValue Then
                    CType(obj, BaslerMeterValue).Enabled = enabled
                End If
            End If
        Next

    End Sub
    Friend Sub ShowBlockHelp(blockName As String)
        Dim bhview As New BlockHelpView
        ' A new help view is created for each call and shown with this view as its owner.
        bhview.Show(Me.View, App, blockName)

    End Sub

    Protected Overrides Sub UpdateScreen()
        MyBase.UpdateScreen()

        For Each obj As IObjDefs In MyBase.GetAllViewControls(GetType(IObjDefs))
            ' Controls without both a key and a subkey are not updated.
            If TypeOf obj Is IObjDefs AndAlso
                Not String.IsNullOrEmpty(obj.ObjDefsKey) AndAlso
                Not String.IsNullOrEmpty(obj.ObjDefsSubKey) Then

                If TypeOf (obj) Is BaslerMeterValue Then
                    ' Shown with "#0.0", for example 3.14159 as "3.1" and 0.04 as "0.0".
                    CType(obj, BaslerMeterValue).UpdateValue(_logicBlock.GetValue(obj.ObjDefsKey, obj.ObjDefsSubKey, False), "#0.0", True)
                ElseIf TypeOf (obj) Is EZMeterLEDNormal Then
                    ' The LED receives the Boolean as the text "True" or "False".
                    CType(obj, EZMeterBaseLED).SetValue(_logicBlock.GetBooleanValue(obj.ObjDefsKey, obj.ObjDefsSubKey).ToString, "")
                End If

            End If
        Next
    End Sub


    Private Function CheckRule_BlockExists(ByVal ruleid As String) As Boolean

        Dim rc As Boolean = False
        ' Block name comes from the view when it provides it
        If TypeOf (Me.View) Is IBridgeStatusView Then
            ' The block name is taken from the view, not from _blockName.
            Dim BlockName = CType(Me.View, IBridgeStatusView).GetViewBlockName

            ' If the view gives no name or does not implement IBridgeStatusView, the rule fails
            ' without setting a message.
            If Not String.IsNullOrEmpty(BlockName) Then
                Dim blk = App.BlockList.GetBlock(BlockName)
                If blk IsNot Nothing AndAlso blk.get_IsAssigned(ConfigurationType) Then
                    rc = True
                Else
                    Dim msg As String = BLOCK_DOES_NOT_EXIST_MSG
                    Me.Rules.SetRuleMessage(ruleid, msg)
                End If

            End If
        End If

        Return rc

    End Function

End Class
