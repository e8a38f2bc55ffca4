' Drives a data recorder setup screen. It keeps the selected configuration type in the
' application's property bag and refreshes its DataRecorderSetupView when the base controller
' raises initialization, screen, block-assignment or security events. It also draws how much of a
' fixed-size recorder buffer a logger block takes. When the view reports a new configuration, the
' choice is stored, copied to ConfigurationType, and the screen is updated. Derived classes supply
' DataRecorders and may override buffer size, editability, the overflow check and the drawing,
' using the protected helpers at the end to reach the allocation labels and panel.
Imports System.Drawing
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Public MustInherit Class BaseDataRecorderSetupController
    Inherits BaseEZSettingsController

    ''' <summary>
    ''' Key under which the selected configuration is saved in App.PropertyBag, so the choice
    ''' outlives this controller's own _config field.
    ''' </summary>
    Private Const PropertyID As String = "DataRecorderSetup"
    ''' <summary>
    ''' Capacity against which sample counts and allocated sizes are compared, in the same units as
    ''' a block's RecordSize and AllocatedSize.
    ''' </summary>
    Private Const BUFFER_SIZE As Int64 = 400000
    Private WithEvents _view As DataRecorderSetupView
    ''' <summary>
    ''' Holds Decs2100 only until the first EndInitialization or ScreenUpdated handler replaces it
    ''' with the value from the property bag.
    ''' </summary>
    Private _config As ConfigType = ConfigType.Decs2100
    Private _SelectedBlock As ILoggerBlock

    Protected Sub New()
        MyBase.New()
    End Sub
    Public MustOverride ReadOnly Property DataRecorders() As ccTool.App.DataLoggers
    Protected Friend Overridable Property OverRideSampleCountState() As Boolean
        Get
            ' Persisted in the user settings under the DECS_2100 section, so the override state is
            ' kept between sessions.
            Return UserSettings.Get.DECS_2100.DataRecorderSetupOverride
        End Get
        Set(ByVal value As Boolean)
            UserSettings.Get.DECS_2100.DataRecorderSetupOverride = value
        End Set
    End Property
    ''' <summary>
    ''' Default indexed property, so Me(LoggerType.EventRecord) reads it; the base version ignores
    ''' the block type and returns the same capacity for every type.
    ''' </summary>
    Default Protected Friend Overridable ReadOnly Property BufferSize(ByVal blockType As LoggerType) As Integer
        Get
            Return 400000
        End Get
    End Property
    Protected Friend ReadOnly Property Configuraton() As ConfigType
        Get
            Return _config
        End Get
    End Property
    Protected Friend Property SelectedBlock() As ILoggerBlock
        Get
            Return _SelectedBlock
        End Get
        Set(ByVal value As ILoggerBlock)
            _SelectedBlock = value
        End Set
    End Property
    Protected Friend Overridable ReadOnly Property ShowSampleCountOverride() As Boolean
        Get
            Return True
        End Get
    End Property
    Protected Overrides Sub PreInitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
        ' The logger block is built from the current ConfigurationType before the base
        ' pre-initialization runs.
        DxBlock = New DataLoggerBlock(app, ConfigurationType)
        MyBase.PreInitializeController(app, viewName, viewNameSuffix, viewText)
    End Sub
    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        ' _view is taken before the base initialization so handlers that use it find it set;
        ' TryCast leaves it Nothing if the view is another type.
        _view = TryCast(MyBase.View, DataRecorderSetupView)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
    End Sub

#Region "Event Handling"

    Private Sub EventConfigController_BlockAssignmentChanged(ByVal blockName As String) Handles MyBase.BlockAssignmentChanged
        _view.InitializeView()
    End Sub
    Private Sub EventConfigController_EndInitialization() Handles MyBase.EndInitialization
        _config = GetScreenConfig()
        _view.InitializeView()
    End Sub
    Private Sub EventConfigController_ScreenUpdated() Handles MyBase.ScreenUpdated
        _config = GetScreenConfig()
        _view.InitializeView()
    End Sub
    Private Sub EventConfigController_SecurityLevelChanged(ByVal newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged
        _view.UpdateView()
    End Sub
    ''' <summary>
    ''' The selection is saved to the bag before UpdateScreen, so any later GetScreenConfig call,
    ''' such as in the ScreenUpdated handler, reads the new value rather than the old one.
    ''' </summary>
    Private Sub ViewConfigChanged(ByVal configuration As ConfigType) Handles _view.ConfigChanged
        SetScreenConfig(configuration)
        ConfigurationType = configuration
        UpdateScreen()
    End Sub
    Private Sub SetScreenConfig(ByVal configuration As ConfigType)

        ' Replaces an existing entry instead of adding, since Add with a key already present would
        ' fail.
        If App.PropertyBag.Keys.Contains(PropertyID) Then
            App.PropertyBag.Item(PropertyID) = configuration
        Else
            App.PropertyBag.Add(PropertyID, configuration)
        End If

    End Sub
    Private Function GetScreenConfig() As ConfigType
        Dim config As ConfigType

        If App.PropertyBag.Keys.Contains(PropertyID) Then
            ' The stored value goes through CInt before the cast to ConfigType.
            config = CType(CInt(App.PropertyBag.Item(PropertyID)), ConfigType)
        Else
            ' With no stored value, the default depends on connection: Connected when the
            ' application is connected, otherwise Decs2100; it is then saved so later calls return
            ' the same choice.
            If App.IsConnected Then
                config = ConfigType.Connected
            Else
                config = ConfigType.Decs2100
            End If
            SetScreenConfig(config)
        End If

        Return config
    End Function

#End Region
    Protected Friend Overridable Function AreParametersEditable(ByVal block As ILoggerBlock) As Boolean
        Return True
    End Function
    Protected Friend Overridable Function CheckBufferOverflow(ByVal block As ILoggerBlock, ByVal channelCount As Int32, ByVal sampleCount As Int32) As Boolean
        Dim bufferOverflow As Boolean = False
        ' channelCount plays no part; for example RecordSize 8 and sampleCount 50001 give 400008,
        ' which exceeds 400000 and reports an overflow.
        If sampleCount * block.RecordSize > BUFFER_SIZE Then
            bufferOverflow = True
        End If
        Return bufferOverflow
    End Function
    Protected Friend Overridable Sub DrawBufferAllocation(ByVal block As ILoggerBlock)
        ' Nothing, or a block type other than DataLogger and EventRecord, leaves the labels and
        ' panel untouched.
        If block Is Nothing Then Return
        Select Case block.LoggerBlockType
            Case LoggerType.DataLogger
                DrawDataLoggerAllocation(block)

            Case LoggerType.EventRecord
                If TypeOf block Is EventRecordBlock Then

                    Dim evBlock As EventRecordBlock = DirectCast(block, EventRecordBlock)

                    Dim physicalsize As UInt32 = evBlock.AllocatedSize
                    ' Percent of the capacity the event record takes: AllocatedSize 100000 over
                    ' 400000 gives 25, so 75 is shown as free; 500000 gives 125 and -25, which
                    ' shows the red overflow text.
                    Dim allocated As Integer = CInt((physicalsize / Me(LoggerType.EventRecord)) * 100.0)
                    Dim notAllocated As Integer = 100 - allocated

                    _view.uiAllocation.Text = String.Format("{0}%", allocated)
                    If notAllocated < 0 Then
                        _view.uiNotAllocated.Text = MLString.ml_string(1285, "Buffer Overflow")
                        _view.uiNotAllocated.ForeColor = Color.Red
                    Else
                        _view.uiNotAllocated.ForeColor = Control.DefaultForeColor
                        _view.uiNotAllocated.Text = String.Format("{0}%", notAllocated)
                    End If

                    ' The bar length scales the panel width by AllocatedSize over the fixed
                    ' capacity: 100000 on a 200-pixel panel gives 50 pixels.
                    Dim panelLength As Integer = CInt(physicalsize / BUFFER_SIZE * _view.uiBufferPanel.Width)
                    Using g As Graphics = _view.uiBufferPanel.CreateGraphics()
                        Dim barLength As Integer = 0
                        Dim triggerOffset As Integer = 0
                        ' The guard avoids dividing by zero, which would give NaN and make CInt
                        ' throw; a zero size draws no bar and no trigger mark.
                        If physicalsize > 0 Then
                            barLength = CInt(evBlock.AllocatedSize / physicalsize * panelLength)
                            ' Trigger mark position: PreTriggerCount 100 times RecordSize 250 is
                            ' 25000, a quarter of 100000, so on a 50-pixel bar it lands at 12.5,
                            ' which CInt rounds to 12.
                            triggerOffset = CInt(((evBlock.PreTriggerCount * block.RecordSize) / physicalsize * panelLength))
                        End If

                        Using br As New SolidBrush(block.Color)
                            Using p As New Pen(block.Color)
                                If barLength > 0 Then
                                    g.DrawRectangle(p, 0, 0, barLength, _view.uiBufferPanel.Height)
                                    g.FillRectangle(br, 0, 0, barLength, _view.uiBufferPanel.Height)
                                End If
                                ' The rest of the panel, from the bar's end to the right edge, is
                                ' painted white to clear any earlier, longer bar.
                                g.DrawRectangle(Pens.White, barLength, 0, _view.uiBufferPanel.Width, _view.uiBufferPanel.Height)
                                g.FillRectangle(Brushes.White, barLength, 0, _view.uiBufferPanel.Width, _view.uiBufferPanel.Height)

                                If triggerOffset > 0 Then
                                    ' A white line from half height up to the top marks where
                                    ' pre-trigger records end, with a "Trg" label drawn just left
                                    ' of it near the bottom.
                                    g.DrawLine(Pens.White, triggerOffset, CInt(0.5 * _view.uiBufferPanel.Height), triggerOffset, 0)
                                    Using f As New Font("Arial", 10.0F)
                                        g.DrawString("Trg", f, Brushes.White, triggerOffset - 8, _view.uiBufferPanel.Height - 2.0F * f.Size)
                                    End Using
                                End If

                            End Using
                        End Using
                    End Using


                End If

        End Select
    End Sub

    ''' <summary>
    ''' A data logger block is always shown as taking the whole buffer: 100% allocated, 0% free,
    ''' with the entire panel filled in the block's color.
    ''' </summary>
    Protected Overridable Sub DrawDataLoggerAllocation(ByVal block As ILoggerBlock)
        _view.uiAllocation.Text = String.Format("{0}%", 100)
        _view.uiNotAllocated.ForeColor = Control.DefaultForeColor
        _view.uiNotAllocated.Text = String.Format("{0}%", 0)
        Using g As Graphics = _view.uiBufferPanel.CreateGraphics()
            Using br As New SolidBrush(block.Color)
                Using p As New Pen(block.Color)
                    g.DrawRectangle(p, 0, 0, _view.uiBufferPanel.Width, _view.uiBufferPanel.Height)
                    g.FillRectangle(br, 0, 0, _view.uiBufferPanel.Width, _view.uiBufferPanel.Height)
                End Using
            End Using
        End Using


    End Sub

    ''' <summary>
    ''' The helpers below let derived classes that override the drawing write the labels and paint
    ''' the panel without access to _view.
    ''' </summary>
    Protected Sub SetAllocatedText(ByVal text As String)
        _view.uiAllocation.Text = text
    End Sub
    Protected Sub SetNotAllocatedText(ByVal text As String, ByVal textColor As Color)
        _view.uiNotAllocated.Text = text
        _view.uiNotAllocated.ForeColor = textColor
    End Sub
    Protected Function GetAllocationPanelBounds() As Rectangle
        Return _view.uiBufferPanel.Bounds
    End Function
    ''' <summary>
    ''' The caller owns the returned Graphics and must dispose it.
    ''' </summary>
    Protected Function GetAllocationPanelGraphics() As Graphics
        Return _view.uiBufferPanel.CreateGraphics()
    End Function
End Class
