Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary

Public Class RTView
    Inherits MainLibrary.BaseMeterView

    Private _controller As RTViewController

    ''' <summary>
    ''' Initializes the view
    ''' </summary>
    ''' <param name="controller"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Initialize(controller As MainLibrary.BaseController)
        ' TryCast leaves _controller as Nothing when the controller is not an RTViewController.
        ' The Halted state reads _controller.App, so that state needs a matching controller.
        _controller = TryCast(controller, RTViewController)
        MyBase.Initialize(controller)
    End Sub

#Region "Properties"

    ''' <summary>
    ''' State Of the Screen
    ''' </summary>
    Friend Enum RunStates
        NotAvailable = 0
        Halted
        Running
        ViewingFile
    End Enum
    ''' <summary>
    ''' The field starts as NotAvailable (0), but the setter has not run yet. The buttons keep their
    ''' designer state until State is first assigned.
    ''' </summary>
    Private _state As RunStates

    ''' <summary>
    ''' Gets and set the Run State
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property State() As RunStates
        Get
            Return _state
        End Get
        Set(ByVal value As RunStates)
            _state = value
            ' Each state sets only the buttons it lists; any other button keeps its last enabled
            ' state. NotAvailable leaves file open and save as they were, and btnOptions is never
            ' changed here.
            Select Case value
                Case RunStates.NotAvailable
                    Utils.EnablePicButton(uiStart, False)
                    Utils.EnablePicButton(uiStop, False)
                    Utils.EnablePicButton(uiCloseFile, False)
                Case RunStates.Halted
                    ' The connection is checked only when the state is set. Start does not follow
                    ' later connection changes until State is assigned again.
                    Utils.EnablePicButton(uiStart, _controller.App.IsConnected)
                    Utils.EnablePicButton(uiStop, False)
                    Utils.EnablePicButton(uiFileOpen, True)
                    Utils.EnablePicButton(uiSaveFile, True)
                    Utils.EnablePicButton(uiCloseFile, False)
                Case RunStates.Running
                    Utils.EnablePicButton(uiStart, False)
                    Utils.EnablePicButton(uiStop, True)
                    Utils.EnablePicButton(uiFileOpen, False)
                    Utils.EnablePicButton(uiSaveFile, False)
                    Utils.EnablePicButton(uiCloseFile, False)
                Case RunStates.ViewingFile
                    Utils.EnablePicButton(uiStart, False)
                    Utils.EnablePicButton(uiStop, False)
                    Utils.EnablePicButton(uiFileOpen, True)
                    Utils.EnablePicButton(uiSaveFile, True)
                    Utils.EnablePicButton(uiCloseFile, True)
            End Select
        End Set
    End Property
#End Region
#Region "Events"
    ''' <summary>
    ''' Time div combo box selection changed event
    ''' </summary>
    ''' <param name="value">new time div</param>
    ''' <remarks></remarks>
    Friend Event EvtTimeDivChanged(ByVal value As TimeSpan)

    ''' <summary>
    ''' Called from Controller when Data Logger is Downloaded for the first time so correct values can be displayed on graph controls
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ForceTimeDivChangeEvent()
        ' SelectedValue holds the selected WindowSize's TimeSpan because ValueMember is "Value".
        ' It has one only after InitializeWindowSizeList has bound the list in Shown.
        RaiseEvent EvtTimeDivChanged(uiTimeDiv.SelectedValue)
    End Sub

    Friend Event EvtFormShown()
    Friend Event EvtDisplayOptions()
    Friend Event EvtStopGraphing()
    Friend Event EvtStartGraphing()
    Friend Event EvtCloseForm()
    Friend Event EvtSaveGraphs()
    Friend Event EvtImportGraphs()
    Friend Event EvtPrintGraphs()
    Friend Event EvtRefreshStateChanged()
    Friend Event EvtExportComtrade()
    Friend Event EvtExportCSV()
    Friend Event EvtClearGraphs()
#End Region
#Region "Methods"

    ''' <summary>
    ''' gets the list of Graphs from the layout.
    ''' </summary>
    ''' <param name="visibleOnly">True if only the visible controls should be returned.</param>
    ''' <returns>a list of graphs from the layout.</returns>
    Friend Function GetGraphControls(Optional ByVal visibleOnly As Boolean = True) As List(Of RTMGraphUC)
        ' The flag is inverted here: visibleOnly True asks the layout for visible controls only.
        Return GetControlsFromLayout(Not visibleOnly)
    End Function

    ''' <summary>
    ''' gets the list of all Graphs from the layout.
    ''' </summary>
    ''' <returns>the list of all Graphs from the layout.</returns>
    Friend Function GetAllGraphControls() As List(Of RTMGraphUC)
        Return GetControlsFromLayout(True)
    End Function

    ''' <summary>
    ''' Gets the max value from the window size list.
    ''' </summary>
    ''' <returns>the max window size value.</returns>
    Friend Function GetMaxTimeDiv() As Integer
        ' This relies on the list being in ascending order, so the last item is the largest: 30
        ' minutes gives 1800. With no items bound yet, the index is -1 and the lookup throws.
        Return Convert.ToInt32(DirectCast(uiTimeDiv.Items(uiTimeDiv.Items.Count - 1), WindowSize).Value.TotalSeconds)
    End Function

    ''' <summary>
    ''' Handles the Display Options Menu Item Click Event
    ''' raises the EvtDisplayOptions event
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub DisplayOptions(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMenuDisplayOptions.Click
        RaiseEvent EvtDisplayOptions()
    End Sub

    ''' <summary>
    ''' Handles The Import Graph Click Event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiFileOpen_Click(sender As System.Object, e As System.EventArgs) Handles uiFileOpen.Click
        ' The event is raised only when Utils reports the button enabled, so the click follows the
        ' button states set by State.
        If Utils.IsPicButtonEnabled(uiFileOpen) Then
            RaiseEvent EvtImportGraphs()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Print Graphs Menu Item Click Event
    ''' raises the EvtPrintGraphs Event 
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub PrintGraphs(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiMenuPrintGraphs.Click
        RaiseEvent EvtPrintGraphs()
    End Sub

    ''' <summary>
    ''' Handles the Save File Button Click Event
    ''' raises the EvtSaveGraphs Event
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub uiSaveFile_Click(sender As System.Object, e As System.EventArgs) Handles uiSaveFile.Click
        If Utils.IsPicButtonEnabled(uiSaveFile) Then
            RaiseEvent EvtSaveGraphs()
        End If
    End Sub

    ''' <summary>
    ''' Gets the list of controls from the layout
    ''' </summary>
    ''' <param name="allcontrols">True to return all controls in the layout or only visible controls if false</param>
    ''' <returns>a list of controls</returns>
    ''' <remarks></remarks>
    Private Function GetControlsFromLayout(Optional ByVal allcontrols As Boolean = False) As List(Of RTMGraphUC)
        Dim controls As List(Of RTMGraphUC) = New List(Of RTMGraphUC)
        If allcontrols Then
            For Each c As Control In uiLayout.GetAllControls()
                ' DirectCast throws if the layout holds any control that is not an RTMGraphUC.
                controls.Add(DirectCast(c, RTMGraphUC))
            Next
        Else
            For Each c As Control In uiLayout.GetVisibleControls()
                controls.Add(DirectCast(c, RTMGraphUC))
            Next
        End If
        Return controls
    End Function

    ''' <summary>
    ''' Handles the Start Button Click Event
    ''' sets the state to Running
    ''' raises the EvtStartGraphing event
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub uiStart_Click(sender As System.Object, e As System.EventArgs) Handles uiStart.Click
        If Utils.IsPicButtonEnabled(uiStart) Then
            ' State is set before the event is raised, so handlers already see Running. A second
            ' click during the handler finds Start disabled and is ignored.
            Me.State = RunStates.Running
            RaiseEvent EvtStartGraphing()
        End If
    End Sub

    ''' <summary>
    ''' Handles the Stop Button Click Event
    ''' Sets the state to Halted
    ''' raises the EvtStopGraphing event
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub uiStop_Click(sender As System.Object, e As System.EventArgs) Handles uiStop.Click
        If Utils.IsPicButtonEnabled(uiStop) Then
            ' Halted is set before the event, and Start becomes enabled only if the device is
            ' connected at that moment.
            Me.State = RunStates.Halted
            RaiseEvent EvtStopGraphing()
        End If
    End Sub

    ''' <summary>
    ''' After the Form is shown Initialize the Window Size List for the UI time div combo box
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RTMView_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        ' The timer ticks on the UI thread, so the list below is always bound before EvtFormShown
        ' is raised, about 250 ms later.
        uiFormLoaded.Enabled = True
        InitializeWindowSizeList()
    End Sub

    ''' <summary>
    ''' Handles the Options Button Clicked Event
    ''' Shows the Options menu
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub btnOptions_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles btnOptions.Click
        If Utils.IsPicButtonEnabled(btnOptions) Then
            ' The menu opens just below the button, with its left edge lined up with the button.
            uiMenuOptions.Show(btnOptions, 0, btnOptions.Height)
        End If
    End Sub

    ''' <summary>
    ''' Handles the FormLoaded Timer Event by disabling the timer and raising the FormShown event
    ''' </summary>
    ''' <param name="sender">The object sending the event</param>
    ''' <param name="e">Empty Event Argument</param>
    ''' <remarks></remarks>
    Private Sub uiFormLoaded_Tick(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles uiFormLoaded.Tick

        ' The timer is disabled first so EvtFormShown is raised once per Shown.
        uiFormLoaded.Enabled = False
        RaiseEvent EvtFormShown()
    End Sub

    ''' <summary>
    ''' Menu items skip the enabled check that the toolbar buttons use.
    ''' </summary>
    Private Sub uiMnuExportComtrade_Click(sender As System.Object, e As System.EventArgs) Handles uiMnuExportComtrade.Click
        RaiseEvent EvtExportComtrade()
    End Sub

    Private Sub uiExportCSV_Click(sender As System.Object, e As System.EventArgs) Handles uiExportCSV.Click
        RaiseEvent EvtExportCSV()
    End Sub

    Private Sub uiCloseFile_Click(sender As System.Object, e As System.EventArgs) Handles uiCloseFile.Click
        If Utils.IsPicButtonEnabled(uiCloseFile) Then
            RaiseEvent EvtClearGraphs()
        End If
    End Sub

    ''' <summary>
    ''' Class to hold Window Size related items
    ''' </summary>
    ''' <remarks></remarks>
    Private Class WindowSize

        Private _text As String = String.Empty
        ''' <summary>
        ''' These defaults are always replaced by the constructor.
        ''' </summary>
        Private _value As TimeSpan = TimeSpan.FromMilliseconds(0)

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="text"></param>
        ''' <param name="value"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal text As String, ByVal value As TimeSpan)
            _text = text
            _value = value
        End Sub

        ''' <summary>
        ''' Gets the text
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Text As String
            Get
                Return _text
            End Get
        End Property

        ''' <summary>
        ''' Gets the value
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Value As TimeSpan
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' The combo box shows this text for each item even without DisplayMember.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _text
        End Function

    End Class

    ''' <summary>
    ''' Gets the list of window sizes
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetWindowSizeList() As List(Of WindowSize)
        ' Keep the entries in ascending order, because GetMaxTimeDiv takes the last entry as the
        ' maximum.
        Return New List(Of WindowSize) From _
         {New WindowSize("100 msec", TimeSpan.FromMilliseconds(100)), _
          New WindowSize("500 msec", TimeSpan.FromMilliseconds(500)), _
          New WindowSize("1 sec", TimeSpan.FromSeconds(1)), _
          New WindowSize("2 sec", TimeSpan.FromSeconds(2)), _
          New WindowSize("5 sec", TimeSpan.FromSeconds(5)), _
          New WindowSize("10 sec", TimeSpan.FromSeconds(10)), _
          New WindowSize("30 sec", TimeSpan.FromSeconds(30)), _
          New WindowSize("1 minute", TimeSpan.FromSeconds(60)), _
          New WindowSize("2 minutes", TimeSpan.FromSeconds(120)), _
          New WindowSize("5 minutes", TimeSpan.FromSeconds(300)), _
          New WindowSize("10 minutes", TimeSpan.FromSeconds(600)), _
          New WindowSize("15 minutes", TimeSpan.FromSeconds(900)), _
          New WindowSize("30 minutes", TimeSpan.FromSeconds(1800))}
    End Function

    ''' <summary>
    ''' Initializes the window size list inside the combo box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeWindowSizeList()
        ' Binding selects the first item, 100 msec, but it does not raise
        ' SelectionChangeCommitted. ForceTimeDivChangeEvent pushes the current value out.
        uiTimeDiv.DataSource = GetWindowSizeList()
        uiTimeDiv.DisplayMember = "Text"
        uiTimeDiv.ValueMember = "Value"
    End Sub

    Private Sub uiTimeDiv_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles uiTimeDiv.SelectionChangeCommitted
        ' This fires only when the user commits a new choice, not when the selection is changed in
        ' code.
        RaiseEvent EvtTimeDivChanged(uiTimeDiv.SelectedValue)
    End Sub

    ''' <summary>
    ''' Let controller get the parameters
    ''' </summary>
    ''' <param name="dict"></param>
    Protected Overrides Sub DeSerializeWorkspace(ByVal dict As IDictionary(Of String, String))
        ' The controller reads its settings before the base class. Without a controller, only the
        ' base settings are restored.
        If _controller IsNot Nothing Then
            _controller.DeSerializeWorkspace(dict)
        End If
        MyBase.DeSerializeWorkspace(dict)
    End Sub

    ''' <summary>
    ''' Let controller add the parameters
    ''' </summary>
    ''' <param name="dict"></param>
    Protected Overrides Sub SerializeWorkspace(ByVal dict As IDictionary(Of String, String))
        ' The controller writes its keys into the same dictionary before the base class adds its
        ' own.
        If _controller IsNot Nothing Then
            _controller.SerializeWorkspace(dict)
        End If
        MyBase.SerializeWorkspace(dict)
    End Sub

#End Region

End Class
