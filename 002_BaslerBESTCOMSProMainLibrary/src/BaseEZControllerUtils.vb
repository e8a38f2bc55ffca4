#Region " Imports "

Imports System.Text
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary
#End Region

Public Class BaseEZControllerUtils

#Region " Debug Helper "
    Public Shared Sub ShowControlProperties(show As Boolean, ctrls As IEnumerable(Of Control))
        For Each ctrl In ctrls
            ' Only meter and settings controls are touched. Others are ignored.
            If TypeOf ctrl Is IEZMeterControl Or TypeOf ctrl Is IEZSettingsControl Then
                CType(ctrl, IEZControl).ShowProperties(show)
            End If

        Next
    End Sub

    Public Shared Sub ReportAllControlProperties(ctrls As IEnumerable(Of Control), bc As BaseController)
        Dim msg As String
        Dim builder As New StringBuilder

        ' The header has 13 tab-separated columns. The row formats below must keep the same
        ' order.
        builder.AppendLine(String.Format("BindingID{0}UIView{0}UIElement{0}Key{0}Subkey{0}BlockNum{0}BlockName{0}PortName(s){0}PortNum{0}IOType{0}BlockVersion{0}RamVal", vbTab))
        For Each ctrl In ctrls
            If TypeOf ctrl Is IEZMeterControl Or TypeOf ctrl Is IEZSettingsControl Then
                Dim dbGeneric As DB_Data = bc.App.GetDatabase()
                Dim objBindings = dbGeneric.DB.GetControlBindings(bc.View.Name, ctrl.Name)

                For Each binding In objBindings
                    Dim objObjDef = dbGeneric.DB.GetObjDefFromBindingId(binding.BindingID)

                    msg = String.Empty
                    ' The first three columns are BindingID, view name and control name.
                    msg = String.Format("{1}{0}{2}{0}{3}{0}", vbTab, binding.BindingID, bc.View.Name, ctrl.Name)
                    ' A binding with no object definition adds no row at all, because msg is
                    ' appended only inside this block.
                    If objObjDef IsNot Nothing Then
                        Dim portName = String.Empty
                        Dim ramVal = String.Empty
                        ' Port name and value always come from the Settings block list,
                        ' whatever the controller's configuration type.
                        Dim logblk = bc.App.BlockList(ConfigType.Settings).GetBlock(objObjDef.BlockIO.BlockNumber)
                        If logblk IsNot Nothing Then
                            ' If the block or port is missing, PortName shows as "dbname|" and
                            ' RamVal is empty.
                            Dim port = logblk.GetPort(objObjDef.BlockIO.PortNumber, objObjDef.BlockIO.PortType)
                            If port IsNot Nothing Then
                                portName = port.Name
                                ramVal = port.Value.StringValue
                            End If
                        End If
                        builder.Append(msg)
                        ' The PortName column joins the database port name and the block's
                        ' port name, for example "A|A".
                        msg = String.Format("{1}{0}{2}{0}{3}{0}{4}{0}{5}{0}{6}{0}{7}{0}{8}{0}{9}", vbTab, objObjDef.Key, objObjDef.SubKey, objObjDef.BlockIO.BlockNumber, objObjDef.BlockIO.BlockName, objObjDef.BlockIO.PortName & "|" & portName, objObjDef.BlockIO.PortNumber, objObjDef.BlockIO.PortType, objObjDef.BlockIO.Version, ramVal)
                        builder.Append(msg)
                        builder.AppendLine(String.Empty)
                    End If

                Next
            End If
        Next

        ' The report is shown modeless, so the call returns at once.
        Dim rptView As New ControlInfoView
        rptView.uiInfo.Text = builder.ToString
        rptView.Show()
    End Sub
#End Region

    Private Shared Sub SetControlRO(ctrl As Control)
        ' A Nothing entry gives Nothing here and is skipped. A control that does not implement
        ' IEZControl throws.
        Dim ez As IEZControl = CType(ctrl, IEZControl)
        If ez IsNot Nothing Then ez.DXReadOnly(True)
    End Sub
    Private Shared Sub SetControlNotRO(ctrl As Control)
        Dim ez As IEZControl = CType(ctrl, IEZControl)
        If ez IsNot Nothing Then ez.DXReadOnly(False)
    End Sub

    Public Shared Sub SetControlsReadOnly(lst As List(Of Control), bc As BaseDataController, ro As Boolean)
        ' The control named after ViewMessage is removed from the caller's own list, so it is
        ' left unchanged. Only the first match is removed.
        Dim respMessageCtrl = lst.Find(Function(n As Control) n.Name = GetType(ViewMessage).Name)
        If respMessageCtrl IsNot Nothing Then
            lst.Remove(respMessageCtrl)
        End If

        If (ro) Then
            ' The action goes through the controller's thread-safe helper, so this can be
            ' called off the UI thread.
            bc.PerformControlActionThreadSafe(AddressOf SetControlRO, lst)
        Else
            bc.PerformControlActionThreadSafe(AddressOf SetControlNotRO, lst)
        End If
    End Sub

    ''' <summary> Looping through all controls on the view to disable or enable them based on a list of controls to be enabled. </summary>
    ''' <param name="bc">The base controller.</param>
    ''' <param name="enabled">Boolean, ture - enable, false -disable controls.</param>
    ''' <param name="include">List Of String, The list of controls that are the only ones to be included.</param>
    ''' <remarks>This is hard coded all lowercase because UI controls are all lowercase.</remarks>
    Private Delegate Sub EnableSpecificControlsDelegate(ByVal bc As BaseDataController, ByVal enabled As Boolean, ByVal include As List(Of String))
    Public Shared Sub EnableSpecificControls(ByVal bc As BaseDataController, ByVal enabled As Boolean, ByVal include As List(Of String))
        If (bc.View.InvokeRequired) Then
            ' Invoke blocks until the re-entered call finishes on the UI thread.
            bc.View.Invoke(New EnableSpecificControlsDelegate(AddressOf EnableSpecificControls), bc, enabled, include)
            Exit Sub
        Else
            Dim ctrls As IEnumerable(Of Control) = bc.GetAllViewControls(Nothing)
            For Each ctrl In ctrls
                ' Nothing means every control is changed. An empty list means none is.
                If include IsNot Nothing Then 'if control list include array given, use it for enabling/disabling controls 
                    Dim ctrlName As String = ctrl.Name.ToLower
                    ' if the control name is found in the list then we enable/disable it
                    If include.FindAll(Function(n As String) n.ToLower = ctrlName).Count > 0 Then
                        ctrl.Enabled = enabled
                    End If
                Else ' if list of controls to be included is not given
                    ctrl.Enabled = enabled ' then we disable/enable all controls
                End If
            Next
        End If
    End Sub

End Class
