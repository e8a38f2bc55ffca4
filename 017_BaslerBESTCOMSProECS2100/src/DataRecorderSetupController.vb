' Manages the data recorder setup screen for this device: buffer sizes per logger type, checks for
' event record buffer overflow, and drawing of the shared event record buffer. The base controller
' calls the overridden members, and each one reads the plugin's recorder list for the current
' configuration type. A 250 ms timer polls the enable input of the selected event record block and
' refreshes the screen when that input changes, so editability tracks the device. The timer runs
' from construction until Destroy releases it.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.ConfigSettings

Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms

Public Class DataRecorderSetupController
    Inherits Basler.BESTCOMSPro.ScreenLibrary.BaseDataRecorderSetupController

    ''' <summary>
    ''' Size of the shared event record buffer, in the same units as the block AllocatedSize and
    ''' RecordSize values that are summed against it.
    ''' </summary>
    Private Const BUFFER_SIZE As Long = 400000
    ''' <summary>
    ''' Integer division gives 400000 * 4 \ 10 = 160000 for data logging blocks.
    ''' </summary>
    Private Const DATA_LOGGER_BUFFER_SIZE As Long = BUFFER_SIZE * 4 \ 10

    Private _app As Basler.BESTCOMSPro.MainLibrary.IApplication
    Private _plugin As IECS2100
    Private _view As DataRecorderSetupView

    ''' <summary>
    ''' Created already enabled, so ticks start as soon as the controller exists, even before
    ''' InitializeController runs.
    ''' </summary>
    Private WithEvents _timer As Windows.Forms.Timer = New Windows.Forms.Timer() With { _
        .Enabled = True, _
        .Interval = 250}

    'Dictionary to save the enabled/disabled state for individual event record blocks
    Private _eventBlockEnabledState As New Dictionary(Of String, Boolean)

    ''' <summary>
    ''' Rejects any application that does not implement the device plugin interface before the base
    ''' initialization runs, so _plugin can never be Nothing afterwards.
    ''' </summary>
    Protected Overrides Sub InitializeController(ByVal app As Basler.BESTCOMSPro.MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        _app = app
        If Not TypeOf app Is IECS2100 Then
            Throw New Exception(ml_string(202, "Operation not valid for this device."))
        End If
        _plugin = TryCast(app, IECS2100)

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)

        ' The view exists only after base initialization, so this cast must come after the MyBase
        ' call.
        _view = CType(MyBase.View, DataRecorderSetupView)
    End Sub

    Public Overrides Sub Destroy()
        ' Stops and drops the timer before base teardown so no tick can call UpdateScreen on a
        ' destroyed view; the Nothing check lets Destroy run twice.
        If Not IsNothing(_timer) Then
            _timer.Stop()
            _timer.Dispose()
            _timer = Nothing
        End If
        MyBase.Destroy()
    End Sub

    ''' <summary>
    ''' Any logger type other than the two listed falls out of the Select, and the getter then
    ''' returns Integer's default of 0.
    ''' </summary>
    Protected Overloads Overrides ReadOnly Property BufferSize(ByVal blockType As LoggerType) As Integer
        Get
            Select Case blockType
                Case LoggerType.DataLogging
                    Return DATA_LOGGER_BUFFER_SIZE
                Case LoggerType.EventRecord
                    Return BUFFER_SIZE
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DataRecorders As ccTool.App.DataLoggers
        Get
            Return _plugin.DataRecorders(ConfigurationType)
        End Get
    End Property

    ''' <summary>
    ''' The getter always reports the override as active; the setter only stores the value in user
    ''' settings, and nothing here reads it back.
    ''' </summary>
    Protected Overrides Property OverRideSampleCountState As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)
            UserSettings.Get.ECS_2100.DataRecorderSetupOverride = value
        End Set
    End Property

    Protected Overrides ReadOnly Property ShowSampleCountOverride As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' In the Settings configuration an event record block can be edited only while its enable
    ''' input reads 0 in RAM, that is, while recording is off; all other cases defer to the base
    ''' rule.
    ''' </summary>
    Protected Overrides Function AreParametersEditable(ByVal block As ILoggerBlock) As Boolean
        If ConfigurationType = ConfigType.Settings AndAlso block.LoggerBlockType = LoggerType.EventRecord Then
            Return (CType(block, EventRecordBlock).EnableInput.RamValue.IntegerValue = 0)
        Else
            Return MyBase.AreParametersEditable(block)
        End If
    End Function

    ''' <summary>
    ''' Only event record blocks can overflow. The current block is excluded by name so that its old
    ''' allocation is not counted twice. Example: other assigned blocks hold 300000, RecordSize is
    ''' 100 and sampleCount is 1500, so 150000 + 300000 = 450000 &gt; 400000, which is an overflow.
    ''' A Nothing block returns False.
    ''' </summary>
    Protected Overrides Function CheckBufferOverflow(ByVal block As ILoggerBlock, ByVal channelCount As Integer, ByVal sampleCount As Integer) As Boolean
        Dim overflow As Boolean = False

        If Not IsNothing(block) AndAlso block.LoggerBlockType = LoggerType.EventRecord Then
            'the allocated buffer size of the current block in bytes
            Dim usedBuffer As Integer = 0
            For Each dataRec As ILoggerBlock In DataRecorders.BlockList
                If dataRec.LoggerBlockType = LoggerType.EventRecord AndAlso _
                    dataRec.IsAssigned AndAlso Not dataRec.BlockName.Equals(block.BlockName) Then
                    usedBuffer += CType(dataRec, EventRecordBlock).AllocatedSize
                End If
            Next
            If sampleCount * block.RecordSize + usedBuffer > BUFFER_SIZE Then
                overflow = True
            End If
        End If

        Return overflow
    End Function

    Protected Overrides Sub DrawBufferAllocation(ByVal block As ILoggerBlock)
        Select Case block.LoggerBlockType
            Case LoggerType.DataLogging
                DrawDataLoggerAllocation(block)
            Case LoggerType.EventRecord
                If TypeOf block Is EventRecordBlock Then
                    '''
                    ''' Total allocated buffer
                    ''' 
                    Dim totalAllocated As Integer = 0
                    ' This sum includes unassigned blocks, unlike the drawing loop below, so the
                    ' percentages reflect every event record block's allocation.
                    For Each dataRec As ILoggerBlock In DataRecorders.BlockList
                        If dataRec.LoggerBlockType = LoggerType.EventRecord Then
                            totalAllocated += CType(dataRec, EventRecordBlock).AllocatedSize
                        End If
                    Next
                    ' Floor truncates the percentage. For example 250000 / 400000 * 100 = 62.5
                    ' gives 62% used and 38% free. A total above the buffer pushes the free value
                    ' below zero, which is reported as an overflow.
                    Dim usedPercent As Integer = CInt(Floor(totalAllocated / BUFFER_SIZE * 100.0))
                    Dim freePercent As Integer = 100 - usedPercent

                    ''' 
                    ''' Update allocated buffer panel of the view
                    ''' 
                    SetAllocatedText(String.Format("{0}%", usedPercent))
                    If freePercent < 0 Then
                        SetNotAllocatedText(ml_string(200, "Buffer Overflow"), System.Drawing.Color.Red)
                    Else
                        SetNotAllocatedText(String.Format("{0}%", freePercent), System.Windows.Forms.Control.DefaultForeColor)
                    End If

                    Dim xOffset As Integer = 0
                    Dim rect As System.Drawing.Rectangle = GetAllocationPanelBounds()
                    ' Pixel width of the allocated part of the panel. For example, 200000 of
                    ' 400000 on a 200 px panel gives 100 px.
                    Dim bufferWidth As Integer = CInt(Floor(totalAllocated / BUFFER_SIZE * rect.Width))

                    Using g As Graphics = GetAllocationPanelGraphics()
                        For Each dataRec As ILoggerBlock In DataRecorders.BlockList
                            If dataRec.LoggerBlockType = LoggerType.EventRecord AndAlso dataRec.IsAssigned Then
                                Dim evtBlock As EventRecordBlock = CType(dataRec, EventRecordBlock)
                                'percentage of allocated buffer for the data logger block
                                Dim allocPercent As Integer = 0
                                Dim xTriggerPoint As Integer = 0
                                If evtBlock.AllocatedSize > 0 Then
                                    ' Each block's share of bufferWidth: 50000 of a 200000 total
                                    ' in a 100 px bar gives 25 px. Blocks are laid out left to
                                    ' right through xOffset. Division by totalAllocated is reached
                                    ' only when some block has a positive size.
                                    allocPercent = CInt(evtBlock.AllocatedSize / totalAllocated * bufferWidth)
                                    Using brush As New SolidBrush(dataRec.Color), _
                                        pen As New Pen(dataRec.Color)
                                        'draw the alloc portion (box)
                                        If allocPercent > 0 Then
                                            g.DrawRectangle(pen, xOffset, 0, allocPercent, rect.Height)
                                            g.FillRectangle(brush, xOffset, 0, allocPercent, rect.Height)
                                        End If

                                        'draw trigger point
                                        xTriggerPoint = xOffset + CInt(evtBlock.PreTriggerCount * dataRec.RecordSize / totalAllocated * bufferWidth)
                                        ' A trigger point at x = 0, the first block with no
                                        ' pre-trigger records, is not drawn.
                                        If xTriggerPoint > 0 Then
                                            g.DrawLine(Pens.White, xTriggerPoint, CInt(0.5 * rect.Height), xTriggerPoint, 0)
                                            Using font As New Font("Arial", 10)
                                                g.DrawString("Trg", font, Brushes.White, xTriggerPoint - 8, rect.Height - 2 * font.Size)
                                            End Using
                                        End If

                                        'increase xOffset to start of next data recorder
                                        xOffset += allocPercent
                                    End Using
                                End If
                            End If
                        Next
                        ' Fills from the end of the last block segment to the right edge with
                        ' white, marking the unallocated space.
                        g.DrawRectangle(Pens.White, xOffset, 0, rect.Width, rect.Height)
                        g.FillRectangle(Brushes.White, xOffset, 0, rect.Width, rect.Height)
                    End Using
                End If
        End Select
    End Sub

    Private Sub _timer_Tick(sender As Object, e As EventArgs) Handles _timer.Tick
        ' Runs only in the Settings configuration, where editability depends on the enable input
        ' (see AreParametersEditable).
        If Me.ConfigurationType = ConfigType.Settings AndAlso SelectedBlock.LoggerBlockType = LoggerType.EventRecord Then
            Dim enabled As Boolean = (CType(SelectedBlock, EventRecordBlock).EnableInput.RamValue.IntegerValue <> 0)

            'Determine if the enabled/disabled state for this block has changed
            Dim updateStateChanged As Boolean = True
            ' The first time a block name is seen, it counts as a change and forces one refresh.
            ' After that, a refresh happens only when the enable value flips. State is kept per
            ' block name, so switching selection does not trigger a refresh.
            If _eventBlockEnabledState.ContainsKey(SelectedBlock.BlockName) Then
                updateStateChanged = Not _eventBlockEnabledState(SelectedBlock.BlockName).Equals(enabled)
            End If
            'Save state
            _eventBlockEnabledState(SelectedBlock.BlockName) = enabled

            'If the state changed then force an update of the screen
            If updateStateChanged Then
                Log.VerboseFormat("Force update for {0}", SelectedBlock.BlockName)
                UpdateScreen()
            End If
        End If
    End Sub

End Class
