Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.DeviceLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings

''' <summary>
''' Settings files compared as the difference report compares them. Settings.bpf holds blocks
''' 258 "SOURCE" and 3 "GATE", both assigned in the file configuration; GATE is described
''' "Main gate", runs in slot 2 every 4th cycle and its input GATE_IN is assigned to SOURCE_OUT.
''' </summary>
Public Class DifferenceReportTests

    ''' <summary>
    ''' Resolved against the test assembly's base directory rather than the current directory, so
    ''' the file is found wherever the runner starts.
    ''' </summary>
    Private Shared ReadOnly Fixture As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings.bpf")

    ''' <summary>Loads a settings file as one side of the comparison, as the report does.</summary>
    Private Shared Function Side(file As String) As DifferenceReportModel.DeviceData
        ' Each side gets its own BaslerDevice. ConfigurationType File makes the comparison use the
        ' file configuration's values. Report disposes the returned DeviceData through its Using.
        Dim device As New BaslerDevice()
        device.LoadConfigFile(file)
        Return New DifferenceReportModel.DeviceData With {.Device = device, .Filename = file, .ConfigurationType = ConfigType.File,
                                                         .ConnectionType = ConfigFileCompareController.CompareSources.SettingsFromFile}
    End Function

    ''' <summary>Saves a copy of Settings.bpf with the given change and returns its path.</summary>
    Private Shared Function ChangedCopy(change As Action(Of IDevice)) As String
        ' The GUID name keeps each copy's path distinct. The device is disposed once saved, and
        ' the caller must delete the file.
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".bpf")
        Using device As New BaslerDevice()
            device.LoadConfigFile(Fixture)
            change(device)
            device.SaveConfigFile(file)
        End Using
        Return file
    End Function

    ''' <summary>
    ''' The fixture is always the left side. configure runs after LoadDifferences, so it can read
    ''' the model (its Include flags, RightDevice) and set generator options before GenerateReport.
    ''' </summary>
    Private Shared Function Report(rightFile As String, configure As Action(Of TextReportGenerator, DifferenceReportModel)) As String
        Using left = Side(Fixture), right = Side(rightFile)
            Dim model As New DifferenceReportModel()
            model.LoadDifferences(left, right)
            Dim generator As New TextReportGenerator(model)
            configure(generator, model)
            Return generator.GenerateReport()
        End Using
    End Function

    <Fact>
    Public Sub TwoSettingsFilesDifferingInOneSettingListThatDifference()
        ' Only GATE's file description changes, so the report has exactly one difference to show.
        Dim file As String = ChangedCopy(Sub(device) device.GetBlock("GATE").UserDescription(ConfigType.File) = "Spare gate")
        Try
            Dim text As String = Report(file, Sub(generator, model)
                                                  generator.IncludeAssignmentDifferences = True
                                                  generator.IncludeExecutionStrategyDifferences = True
                                                  generator.IncludeUserDescriptionDifferences = True
                                                  generator.ShowDifferencesOnly = True
                                              End Sub)
            ' Splitting on both CRLF and LF, dropping empty entries and trimming makes the
            ' comparison independent of newline style and indentation. Skip(1) passes over the
            ' first line, and the next two must be the block name and its one differing setting.
            Dim lines As String() = text.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(line) line.Trim()).ToArray()
            ' Only GATE is listed, with the one setting that differs.
            Assert.Equal({"GATE", "User Description               Main gate                               Spare gate"}, lines.Skip(1).Take(2))
            ' SOURCE is identical in both files, so with ShowDifferencesOnly no line may start
            ' with its name.
            Assert.DoesNotContain(lines, Function(line) line.StartsWith("SOURCE"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' A parameter (an input the Device types OutputEnabled) is listed among its block's ports: here GATE_IN
    ''' made a parameter in both files, its user description changed in the second.
    ''' </summary>
    <Fact>
    Public Sub ParameterDifferingBetweenTwoFilesIsListed()
        ' Type.GetField does not return a private field declared on a base class, so the lookup
        ' goes through BaseType. The flag is set in both files, so being a parameter is not itself
        ' a difference.
        Dim parameter As Action(Of IDevice) = Sub(device)
                                                  Dim input As IBlockInput = device.GetBlock("GATE").BlockInputs.GetPort(1)
                                                  input.GetType().BaseType.GetField("_isParameter", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(input, True)
                                              End Sub
        Dim leftFile As String = ChangedCopy(parameter)
        ' The right copy differs from the left only in the input's file description.
        Dim rightFile As String = ChangedCopy(Sub(device)
                                                  parameter(device)
                                                  device.GetBlock("GATE").BlockInputs.GetPort(1).UserDescription(ConfigType.File) = "Spare input"
                                              End Sub)
        Try
            Using left = Side(leftFile), right = Side(rightFile)
                Dim model As New DifferenceReportModel()
                model.LoadDifferences(left, right)
                Dim generator As New TextReportGenerator(model) With {.IncludeUserDescriptionDifferences = True, .ShowDifferencesOnly = True}
                Assert.Contains("Spare input", generator.GenerateReport())
            End Using
        Finally
            IO.File.Delete(leftFile)
            IO.File.Delete(rightFile)
        End Try
    End Sub

    ''' <summary>The verbose report lists differing controller types of devices whose firmware is the same.</summary>
    <Fact>
    Public Sub VerboseReportListsADifferentControllerType()
        Dim text As String = Report(Fixture, Sub(generator, model)
                                                 ' The right side is the same fixture, so the "SFC"
                                                 ' written into the private field by reflection is
                                                 ' the only difference. IsCompactFormat False asks
                                                 ' for the verbose report.
                                                 model.RightDevice.Device.ProductInfo.GetType().GetField("_controllerType", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(model.RightDevice.Device.ProductInfo, "SFC")
                                                 generator.IsCompactFormat = False
                                             End Sub)
        Assert.Contains("Controller Type", text)
        Assert.Contains("SFC", text)
    End Sub

    ''' <summary>The report window's grid lists the compared blocks, each side's values in its row.</summary>
    <Fact>
    Public Sub ReportGridListsTheBlocksOfBothFiles()
        Dim file As String = ChangedCopy(Sub(device) device.GetBlock("GATE").UserDescription(ConfigType.File) = "Spare gate")
        Try
            ' The controller loads both files named on the view and fills the uiReportData grid
            ' with one row per compared block.
            Using view As New DifferenceReportView With {.LeftFilename = Fixture, .RightFilename = file}
                Dim controller As New DifferenceReportController()
                controller.Initialize(view)
                controller.LoadDifferences()
                Dim grid = view.uiReportData
                ' Single throws if GATE is in no row or in several, so it also checks that the
                ' block is listed once.
                Dim gate As Integer = Enumerable.Range(0, grid.RowCount).Single(Function(row) "GATE".Equals(grid.GetRowCellValue(row, "LeftBlockName")))
                Assert.Equal({"Main gate", "Spare gate"}, {grid.GetRowCellValue(gate, "LeftUserDescription"), grid.GetRowCellValue(gate, "RightUserDescription")})
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>The Text Report button's window opens at a readable size.</summary>
    <Fact>
    Public Sub TextReportOpensAtAReadableSize()
        Dim size As Drawing.Size
        ' Runs each time the message loop goes idle. Until the report window is open it returns at
        ' once; after that it records the window's size and closes it, which lets
        ' GenerateTextReport return.
        Dim closeReport As EventHandler = Sub(sender, e)
                                              Dim report = Windows.Forms.Application.OpenForms.OfType(Of ConfigDifferencesView)().FirstOrDefault()
                                              If report Is Nothing Then Return
                                              size = report.Size
                                              report.Close()
                                          End Sub
        Using view As New DifferenceReportView With {.LeftFilename = Fixture, .RightFilename = Fixture}
            Dim controller As New DifferenceReportController()
            controller.Initialize(view)
            controller.LoadDifferences()
            AddHandler Windows.Forms.Application.Idle, closeReport
            Try
                controller.GenerateTextReport()
            Finally
                ' Application.Idle is shared and static, so the handler is removed even when
                ' GenerateTextReport throws, keeping it from firing in later tests.
                RemoveHandler Windows.Forms.Application.Idle, closeReport
            End Try
        End Using
        ' The measured size goes into the failure message.
        Assert.True(size.Width >= 640 AndAlso size.Height >= 480, size.ToString())
    End Sub

    ''' <summary>
    ''' The Ignore options of the user's compare settings leave assignment, execution strategy
    ''' and user description differences out of the report and say so at its top.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub IgnoreOptionsLeaveTheirDifferencesOut(ignore As Boolean)
        ' Three settings change: the description, executions per cycle (1, 2 in place of the
        ' fixture's 2, 4) and the input's assignment. Each one feeds one of the three expected
        ' lines below.
        Dim file As String = ChangedCopy(Sub(device)
                                             Dim gate As IBlock = device.GetBlock("GATE")
                                             gate.UserDescription(ConfigType.File) = "Spare gate"
                                             gate.SetExecutionsPerCycle(ConfigType.File, 1, 2)
                                             ' The file holds no RAM configuration, so this assigns the constant 0.
                                             Dim input As IBlockInput = gate.BlockInputs.GetPort(1)
                                             input.SetAssignment(ConfigType.File, input(ConfigType.RAM))
                                         End Sub)
        ' The compare settings are shared user settings, so the Finally block sets all three
        ' options back to False and deletes the copy.
        Dim compare = UserSettings.Get().ConfigFileCompare
        Try
            compare.IgnoreAssignmentDifferences = ignore
            compare.IgnoreExecutionStrategyDifferences = ignore
            compare.IgnoreUserDescriptionDifferences = ignore
            Dim text As String = Report(file, Sub(generator, model)
                                                  ' The generator takes its Include flags from the
                                                  ' model, so the test relies on the model turning
                                                  ' each Ignore option into its Include flag.
                                                  generator.IncludeAssignmentDifferences = model.IncludeAssignmentDifferences
                                                  generator.IncludeExecutionStrategyDifferences = model.IncludeExecutionStrategyDifferences
                                                  generator.IncludeUserDescriptionDifferences = model.IncludeUserDescriptionDifferences
                                                  generator.ShowDifferencesOnly = True
                                              End Sub)
            ' The fixture's slot 2 every 4th cycle prints as 2222, and the copy's slot 1 every 2nd
            ' cycle as 4040.
            Assert.Equal(Not ignore, text.Contains("Strategy = 2222, Order = 0              Strategy = 4040, Order = 0"))
            Assert.Equal(Not ignore, text.Contains("Main gate                               Spare gate"))
            ' On the left, GATE_IN is assigned to SOURCE_OUT; on the right it holds the constant
            ' 0.
            Assert.Equal(Not ignore, text.Contains("GATE_IN                        SOURCE_OUT                              0"))
            ' When ignoring, the report must begin with the three notices, joined by
            ' Environment.NewLine, in this order.
            Assert.Equal(ignore, text.StartsWith("Assignment differences are not displayed." & Environment.NewLine &
                                                 "Execution Strategy differences are not displayed." & Environment.NewLine &
                                                 "User Description differences are not displayed."))
        Finally
            compare.IgnoreAssignmentDifferences = False
            compare.IgnoreExecutionStrategyDifferences = False
            compare.IgnoreUserDescriptionDifferences = False
            IO.File.Delete(file)
        End Try
    End Sub

End Class
