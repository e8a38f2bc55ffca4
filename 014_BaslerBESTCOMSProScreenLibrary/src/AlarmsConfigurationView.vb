Imports Basler.BESTCOMSPro.MainLibrary
Public Class AlarmsConfigurationView
    Inherits BaseSettingsView

    Private _controller As AlarmsConfigurationController

    Private Const COL_DESCRIPTION As String = "Description"
    Private Const COL_NOTIFY As String = "DisableNotification"

    Public Overloads Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)

        ' The event handlers below need _controller to be set.
        Me._controller = TryCast(controller, AlarmsConfigurationController)

        MyBase.Initialize(controller)

    End Sub
    Friend ReadOnly Property AlarmData As System.Data.DataSet
        Get
            Return dsAlarmData
        End Get
    End Property
    Friend Sub BindAlarms(ByVal table As DataTable)

        With uiAlarms
            .DataSource = table
            .KeyFieldName = AlarmsConfigurationController.MainListFields.ID.ToString()
            .ParentFieldName = AlarmsConfigurationController.MainListFields.ParentID.ToString()

        End With

    End Sub
    Private Sub checkEditRepositoryItem_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkEditRepositoryItem.CheckedChanged

        Dim node As DevExpress.XtraEditors.CheckEdit = TryCast(sender, DevExpress.XtraEditors.CheckEdit)

        'Set children nodes checked state to match parent.
        If uiAlarms.Selection.Count > 0 AndAlso node IsNot Nothing AndAlso Not _controller.IsReadOnly Then

            ' Suspend redraw while the cascade changes many nodes, so the tree repaints once at
            ' EndUpdate.
            uiAlarms.BeginUpdate()

            ' Only the first selected node is used. Its row is written before the cascade so the
            ' children and parents are updated from the new value.
            Me.uiAlarms.Selection(0).Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = node.Checked
            Me._controller.SetCheckedChildNodes(uiAlarms.Selection(0), node.Checked)
            Me._controller.SetCheckedParentNodes(uiAlarms.Selection(0).ParentNode, node.Checked)

            uiAlarms.EndUpdate()

            ' Runs only after every node in the cascade has its new value.
            Me._controller.UpdateNotificationState()
        End If

    End Sub

    Private Sub checkEditRepositoryItem_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles checkEditRepositoryItem.EditValueChanging

        ' Cancelling here stops the checkbox from changing at all while settings are read-only.
        If Me._controller.IsReadOnly Then

            e.Cancel = True

        End If


    End Sub

    Private Sub view_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        'This is quick fix for translation issue. In previous version translations were read 
        'before ML_Init was called. the fix for translations was done at the new language load event 
        'of the Form. The back ground this this this fix is that, in previous development, all the GUI 
        'components (such a forms, windows etc.) were initialized at the application start up (with ML_init) 
        'but now we are initializing GUI components when user clicks on menu items. 

        uiAlarms.Columns.Item(COL_DESCRIPTION).Caption = MLString.ml_string(8, COL_DESCRIPTION)
        uiAlarms.Columns.Item(COL_NOTIFY).Caption = MLString.ml_string(173, "Disable Notifications")

        For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.uiAlarms.Nodes
            If node.Nodes.Count > 0 Then
                ' Each top-level group takes its check state from its first child's stored value.
                ' Top-level nodes without children keep their loaded state.
                Me._controller.SetCheckedParentNodes(node, CBool(node.Nodes.Item(0).Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString)))
            End If
        Next

    End Sub
End Class
