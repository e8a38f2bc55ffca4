' Runs a modal picker that lets the user choose one input or output port of an assigned block in a
' given configuration. ShowDialog stores the application, configuration and port type, then fills
' the block list. Choosing a block raises the block list's change handler, which clears the port
' list and reloads it through LoadPorts; each port row carries its port object in Tag. On OK, the
' Tag of the first selected row becomes Port and its Name becomes PortName, so callers read both
' after ShowDialog returns.
Imports Basler.BESTCOMSPro.Utilities

Public Class SelectBlockIO

    Private _app As IApplication
    Private _config As ConfigType
    Private _ioType As PortType

    Private _selectedPort As ccTool.App.IBlockIO = Nothing
    Private _selectedPortName As String = String.Empty

#Region "Public Methods and Properties"

    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, app As IApplication, cfg As ConfigType, ioTypeToLoad As PortType, Optional title As String = "", Optional initblkio As ccTool.App.IBlockIO = Nothing) As DialogResult
        _app = app
        _config = cfg
        _ioType = ioTypeToLoad

        ' The block list must be filled before SelectBlock runs, because SelectBlock matches names
        ' against the items already in the list.
        LoadBlocks()

        If initblkio IsNot Nothing Then
            ' Selecting the block raises the change handler that loads its ports, which is why
            ' SelectPort has to come after this call.
            SelectBlock(initblkio.ParentBlock.BlockName)
            SelectPort(initblkio.ShortName)
        End If

        If Not String.IsNullOrEmpty(title) Then Me.Text = title Else Me.Text = MLString.ml_string(391, "Select Port")
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Returns the selected port
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Port As ccTool.App.IBlockIO
        Get
            Return _selectedPort
        End Get
    End Property

    Public ReadOnly Property PortName As String
        Get
            Return _selectedPortName
        End Get
    End Property
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Load Blocks 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadBlocks()
        uiBlockList.Items.Clear()

        ' Skips null entries and blocks that are not assigned, so only assigned blocks can be
        ' picked.
        For Each blk As ccTool.App.Block In _app.BlockList(_config)
            If blk IsNot Nothing AndAlso blk.IsAssigned Then
                uiBlockList.Items.Add(blk.BlockName)
            End If
        Next


        ' Sorted is set after the names are added, so the list is reordered; SelectBlock therefore
        ' searches by name rather than by original position.
        uiBlockList.Sorted = True
    End Sub

    Private Sub SelectBlock(ByVal nm As String)
        ' Linear search over the sorted items; if no name matches, the current selection and the
        ' port list stay as they are.
        Dim index As Integer = 0
        For Each item As String In uiBlockList.Items
            If nm = item Then
                uiBlockList.SelectedIndex = index
                Exit For
            End If
            index += 1
        Next
    End Sub

    Private Sub SelectPort(ByVal name As String)
        For Each itm As ListViewItem In uiPortList.Items
            ' Matches on the row text, which LoadPorts sets to the port's ShortName.
            If itm.Text = name Then
                itm.Selected = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Load Ports
    ''' </summary>
    ''' <param name="blockName">name of block</param>
    ''' <remarks></remarks>
    Private Sub LoadPorts(ByVal blockName As String)

        Dim blk As ccTool.App.Block = _app.BlockList(_config).FindBlock(blockName)

        If blk IsNot Nothing Then
            uiPortList.BeginUpdate()

            ' For logic settings, inputs go to outputs but outputs don't go back so we only list outputs
            If _ioType = PortType.Output Then
                For Each io As ccTool.App.BlockOutput In blk.OutputList
                    If io IsNot Nothing Then
                        ' Tag holds the port object itself so OK can return it without another
                        ' lookup; the second column shows the description for the current
                        ' configuration.
                        Dim li As New ListViewItem With {.Text = io.ShortName, .Tag = io}
                        Dim subitm As New ListViewItem.ListViewSubItem() With {.Text = io.get_UserDescription(_config)}
                        li.SubItems.Add(subitm)
                        uiPortList.Items.Add(li)
                    End If
                Next
            ElseIf _ioType = PortType.Input Then
                For Each io As ccTool.App.BlockInput In blk.InputList
                    If io IsNot Nothing Then
                        Dim li As New ListViewItem With {.Text = io.ShortName, .Tag = io}
                        Dim subitm As New ListViewItem.ListViewSubItem() With {.Text = io.get_UserDescription(_config)}
                        li.SubItems.Add(subitm)
                        uiPortList.Items.Add(li)
                    End If
                Next
            End If

            ' Selecting the first row gives OK a default port when the caller supplied no initial
            ' port.
            If uiPortList.Items.Count > 0 Then
                uiPortList.Items(0).Selected = True
            End If

            uiPortList.EndUpdate()
        End If
    End Sub

#End Region

#Region "UI Event Handlers"

    Private Sub uiBlockList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiBlockList.SelectedIndexChanged
        uiPortList.Items.Clear()

        Dim name As String = uiBlockList.SelectedItem.ToString

        If Not String.IsNullOrEmpty(name) Then
            LoadPorts(name)
        End If
    End Sub

    Private Sub uiOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiOK.Click
        ' OK is returned even with no row selected; in that case Port and PortName keep their
        ' earlier values, which start as Nothing and an empty string.
        Me.DialogResult = DialogResult.OK

        If uiPortList.SelectedItems.Count > 0 Then
            ' Any port type other than Input is read back as a BlockOutput.
            If _ioType = PortType.Input Then
                _selectedPort = TryCast(uiPortList.SelectedItems(0).Tag, ccTool.App.BlockInput)
                _selectedPortName = CType(uiPortList.SelectedItems(0).Tag, ccTool.App.BlockInput).Name
            Else
                _selectedPort = TryCast(uiPortList.SelectedItems(0).Tag, ccTool.App.BlockOutput)
                _selectedPortName = CType(uiPortList.SelectedItems(0).Tag, ccTool.App.BlockOutput).Name
            End If
        End If
        Me.Close()
    End Sub

    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region
End Class
