' Builds a parent/child list of configuration metrics and binds it to the uiModbusMap control,
' which is then fully expanded. Initialize stores the application and calls LoadMetrics.
' LoadMetrics clears the list, adds four root rows, fills child rows for all blocks and for the
' file configuration, and adds RAM and Flash rows only while connected. One ByRef counter hands
' out child IDs across every loading call so each ParentID resolves to exactly one row. The
' refresh button rebuilds everything from scratch.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Public Class ConfigurationMetrics
    Inherits BaseSettingsView

    ''' <summary>
    ''' One display row: a ParentID of 0 marks a root, and any other value is the ID of another row.
    ''' Description holds either text or a count assigned into the String property.
    ''' </summary>
    Private Class ConfigData
        Public Property ParentID As Integer
        Public Property ID As Integer
        Public Property Name As String
        Public Property Description As String
    End Class

    ''' <summary>
    ''' The same list instance is cleared and refilled on every load, never replaced.
    ''' </summary>
    Private ReadOnly metrics As New List(Of ConfigData)
    Private _app As IApplication

    Public Overrides Sub Initialize(controller As BaseController)
        ' LoadMetrics reads _app, so it must be set before the load at the end of this method.
        Me._app = controller.App
        MyBase.Initialize(controller)

        Me.LoadMetrics()
    End Sub

    Private Sub LoadMetrics()

        Me.metrics.Clear()
        Me.InitializeMetrics()
        ' Child IDs start at 10 so they cannot collide with root IDs 1 to 4. LoadAllMetrics takes
        ' 10 to 15, leaving 16 for the File rows, which use 11 IDs and leave 27 for RAM.
        Dim nextID As Integer = 10
        Me.LoadAllMetrics(1, nextID)
        Me.LoadMetrics(ConfigType.File, 2, nextID)

        ' Roots 3 and 4 are always added by InitializeMetrics, so they show with no children while
        ' disconnected.
        If (Me._app.IsConnected) Then
            Me.LoadMetrics(ConfigType.RAM, 3, nextID)
            Me.LoadMetrics(ConfigType.Flash, 4, nextID)
        End If

        ' Clearing the DataSource first makes the control rebind to the refilled list instead of
        ' being handed the reference it already holds.
        Me.uiModbusMap.DataSource = Nothing
        Me.uiModbusMap.DataSource = Me.metrics
        Me.uiModbusMap.ExpandAll()
        Me.uiModbusMap.BestFitColumns()
    End Sub

    Private Sub InitializeMetrics()
        Me.metrics.Add(New ConfigData With {.ParentID = 0, .ID = 1, .Name = "All", .Description = "All"})
        Me.metrics.Add(New ConfigData With {.ParentID = 0, .ID = 2, .Name = "File Configuration", .Description = Me._app.FileConfigName})
        Me.metrics.Add(New ConfigData With {.ParentID = 0, .ID = 3, .Name = "RAM Configuration", .Description = Me._app.RAMConfigName})
        Me.metrics.Add(New ConfigData With {.ParentID = 0, .ID = 4, .Name = "Flash Configuration", .Description = Me._app.FlashConfigName})
    End Sub

#Region "All Metrics"

    ''' <summary>
    ''' Counts over every block regardless of assignment. An input counts as constant when its
    ''' File-configuration assignment is Direct.
    ''' </summary>
    Private Sub LoadAllMetrics(parentID As Integer, ByRef nextID As Integer)

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Block Count", .Description = Me._app.BlockList.Select(Function(blk) blk).Count()})
        nextID += 1

        Dim NumInputs As Integer = 0
        Dim NumDefInputs As Integer = 0
        Dim NumOutputs As Integer = 0
        Dim NumParameters As Integer = 0

        For Each blk In Me._app.BlockList.Select(Function(b) b)

            NumInputs += CType(blk, Block).get_InputList(True).Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Input).Select(Function(port) port).Count()
            NumDefInputs += CType(blk, Block).get_InputList(True).Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Input AndAlso port.get_Assignment(ConfigType.File).Type = ccTool.App.AssignmentType.Direct).Select(Function(port) port).Count()
            NumParameters += CType(blk, Block).ParameterList.Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Constant).Select(Function(port) port).Count()
            NumOutputs += CType(blk, Block).get_OutputList(True).Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Output).Select(Function(port) port).Count()

        Next

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Input Count", .Description = NumInputs})

        ' The Input Count row becomes the parent of the Pointer and Constant rows below it.
        Dim parentNodeID As Integer = nextID

        nextID += 1
        ' Pointer inputs are the remainder: for example, 5 inputs with 2 Direct gives 3 pointer
        ' and 2 constant.
        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Pointer Inputs", .Description = NumInputs - NumDefInputs})
        nextID += 1
        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Constant Inputs", .Description = NumDefInputs})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Parameter Count", .Description = NumParameters})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Output Count", .Description = NumOutputs})
        nextID += 1
        
    End Sub
#End Region

    ''' <summary>
    ''' Matches LoadAllMetrics, but counts only blocks assigned in config and tests the Direct
    ''' assignment for that same config. It then appends a User Area subtree taken from the device
    ''' for that config.
    ''' </summary>
    Private Sub LoadMetrics(config As ConfigType, parentID As Integer, ByRef nextID As Integer)

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Block Count", .Description = Me._app.BlockList.Where(Function(blk) blk.get_IsAssigned(config)).Select(Function(blk) blk).Count()})
        nextID += 1

        Dim NumInputs As Integer = 0
        Dim NumDefInputs As Integer = 0
        Dim NumOutputs As Integer = 0
        Dim NumParameters As Integer = 0

        For Each blk In Me._app.BlockList.Where(Function(b) b.get_IsAssigned(config)).Select(Function(b) b)

            NumInputs += CType(blk, Block).get_InputList(True).Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Input).Select(Function(port) port).Count()
            NumDefInputs += CType(blk, Block).get_InputList(True).Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Input AndAlso port.get_Assignment(config).Type = ccTool.App.AssignmentType.Direct).Select(Function(port) port).Count()
            NumParameters += CType(blk, Block).ParameterList.Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Constant).Select(Function(port) port).Count()
            NumOutputs += CType(blk, Block).get_OutputList(True).Where(Function(port) port IsNot Nothing AndAlso port.Type = PortType.Output).Select(Function(port) port).Count()

        Next

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Input Count", .Description = NumInputs})

        Dim parentNodeID As Integer = nextID

        nextID += 1
        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Pointer Inputs", .Description = NumInputs - NumDefInputs})
        nextID += 1
        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Constant Inputs", .Description = NumDefInputs})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Parameter Count", .Description = NumParameters})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "Output Count", .Description = NumOutputs})
        nextID += 1

        ' User Area usage
        Dim userArea As UserAreaInfo = Me._app.Device.GetUserAreaInfo(config, True)
        Me.metrics.Add(New ConfigData With {.ParentID = parentID, .ID = nextID, .Name = "User Area", .Description = String.Empty})

        parentNodeID = nextID

        nextID += 1
        ' Each address is padded to eight uppercase hex digits, so 4096 shows as 0x00001000.
        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Start Address", .Description = String.Format("0x{0:X8}", userArea.StartAddress)})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "End Address", .Description = String.Format("0x{0:X8}", userArea.EndAddress)})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Total Size", .Description = userArea.Size})
        nextID += 1

        Me.metrics.Add(New ConfigData With {.ParentID = parentNodeID, .ID = nextID, .Name = "Used Size", .Description = userArea.UsedSize})
        nextID += 1

    End Sub

    Private Sub uiRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiRefresh.ItemClick
        ' A full reload re-reads the configuration names and restarts child IDs at 10.
        Me.LoadMetrics()
    End Sub

End Class
