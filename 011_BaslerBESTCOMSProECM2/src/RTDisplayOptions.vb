' Options dialog for a real-time graph display. The caller sets the public properties before
' showing the form. Load copies them into the controls. OK validates the controls and copies their
' values back into the same properties, then closes with DialogResult.OK. Cancel closes without
' touching the properties, so the caller still holds its original values. The validators share one
' ErrorProvider through ShowError, and the _initialized flag keeps the background checkbox handler
' inactive while Initialize fills the controls.
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.CustomControls.ControlLayoutUC
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Friend Class RTDisplayOptions

    ''' <summary>
    ''' Looked up once per instance and shared by both X-axis validators as their non-numeric error
    ''' message.
    ''' </summary>
    Private _invalidNumberText As String = MLString.ml_string(279, "Invalid Number")

    ''' <summary>
    ''' Stays False while Initialize assigns the stored CheckState, so the CheckStateChanged handler
    ''' does not collapse an indeterminate value during loading.
    ''' </summary>
    Private _initialized As Boolean = False

    ''' <summary>
    ''' Single error provider used by ShowError for every validated text box; the errP property can
    ''' expose or replace it.
    ''' </summary>
    Private _errP As New ErrorProvider

    'Class Properties [ControlLayoutUC Options]
    Private _DisplayType As EnumLayoutType
    ''' <summary>
    ''' Default used when the caller never sets GraphHeight; it lies inside the 120-2400 range
    ''' enforced by the height validator.
    ''' </summary>
    Private _GraphHeight As Integer = 150
    Private _GraphCount As Integer = 6
    ''' <summary>
    ''' Encodes the three checkbox states: 1 checked, 0 unchecked, -1 indeterminate; Initialize
    ''' ignores any other value.
    ''' </summary>
    Private _GraphBackColor As Integer
    ''' <summary>
    ''' XMin and XMax are kept as text; OK stores both as empty whenever either one is empty.
    ''' </summary>
    Private _XMin As String
    Private _XMax As String
    Private _SyncGraphScroll As Boolean
    Private _CaptureDuration As String
    Private _IsRunning As Boolean
    Private _ShowXAxis As Boolean
    Private _ShowGraphGridlines As Boolean
    Private _restartGraph As Boolean

    Private Sub ControlLayoutUCOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Initialize()
    End Sub

    Private Sub Initialize()
        uiGphCount.Text = GraphCount.ToString
        uiGphHeight.Text = GraphHeight.ToString

        uiSyncGraphScrolling.Checked = SyncGraphScroll

        uiCaptureDuration.Text = _CaptureDuration
        uiXMin.Text = XMin
        uiXMax.Text = XMax

        ' A value outside these four cases leaves the radio buttons as the designer set them.
        Select Case DisplayType
            Case EnumLayoutType.Stack
                uiDTStack.Checked = True
            Case EnumLayoutType.Tile2
                uiDTTile2.Checked = True
            Case EnumLayoutType.Tile3
                uiDTTile3.Checked = True
            Case EnumLayoutType.Mix
                uiDTMix.Checked = True
        End Select

        ' Any integer other than 0, 1 or -1 leaves the checkbox in its designer state.
        Select Case GraphBackColor
            Case 0
                uiBlackBackgrounds.CheckState = CheckState.Unchecked
            Case 1
                uiBlackBackgrounds.CheckState = CheckState.Checked
            Case -1
                uiBlackBackgrounds.CheckState = CheckState.Indeterminate
        End Select

        ' While a capture is running, these fields are locked. OK still reads them back, so their
        ' loaded values return unchanged.
        If (_IsRunning) Then
            uiCaptureDuration.Enabled = False
            uiXMin.Enabled = False
            uiXMax.Enabled = False
        End If

        uiShowXAxis.Checked = ShowXAxis
        uiShowGraphGridlines.Checked = ShowGraphGridlines

        uiResetGraph.Checked = RestartGraph
        ' Set last, so the CheckStateChanged event raised by assigning uiBlackBackgrounds above
        ' does not turn off ThreeState or overwrite an indeterminate state.
        _initialized = True

    End Sub

#Region "Propert for passing information into this form"

    Protected Property errP() As System.Windows.Forms.ErrorProvider
        Get
            Return _errP
        End Get
        Set(ByVal value As System.Windows.Forms.ErrorProvider)
            _errP = value
        End Set
    End Property

    ''' <summary>
    ''' Display type for the Control Layout screen
    ''' </summary>
    Public Property DisplayType() As EnumLayoutType
        Get
            Return _DisplayType
        End Get
        Set(ByVal value As EnumLayoutType)
            _DisplayType = value
        End Set
    End Property

    ''' <summary>
    ''' Height of the panel containing the graph
    ''' </summary>
    Public Property GraphHeight() As Integer
        Get
            Return _GraphHeight
        End Get
        Set(ByVal value As Integer)
            _GraphHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Number of graphs on the screen
    ''' </summary>
    Public Property GraphCount() As Integer
        Get
            Return _GraphCount
        End Get
        Set(ByVal value As Integer)
            _GraphCount = value
        End Set
    End Property

    ''' <summary>
    ''' Color of the graph background, set via the black background checkbox:
    ''' 1 if checked, 0 if unchecked, -1 if indeterminate.
    ''' </summary>
    Public Property GraphBackColor() As Integer
        Get
            Return _GraphBackColor
        End Get
        Set(ByVal value As Integer)
            _GraphBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Minimum value for the x-axis
    ''' </summary>
    Public Property XMin() As String
        Get
            Return _XMin
        End Get
        Set(ByVal value As String)
            _XMin = value
        End Set
    End Property

    ''' <summary>
    ''' Maximum value for the x-axis
    ''' </summary>
    Public Property XMax() As String
        Get
            Return _XMax
        End Get
        Set(ByVal value As String)
            _XMax = value
        End Set
    End Property

    ''' <summary>
    ''' True if the scroll bars for the graphs are synchronized
    ''' </summary>
    Public Property SyncGraphScroll() As Boolean
        Get
            Return _SyncGraphScroll
        End Get
        Set(ByVal value As Boolean)
            _SyncGraphScroll = value
        End Set
    End Property
    ''' <summary>
    ''' Capture speed
    ''' </summary>
    Public Property CaptureDuration() As String
        Get
            Return _CaptureDuration
        End Get
        Set(ByVal value As String)
            _CaptureDuration = value
        End Set
    End Property

    ''' <summary>
    ''' True if RTD is running
    ''' </summary>
    Public Property IsRunning() As Boolean
        Get
            Return _IsRunning
        End Get
        Set(ByVal value As Boolean)
            _IsRunning = value
        End Set
    End Property


    ''' <summary>
    ''' Restart Graph when the capture speed is changed
    ''' </summary>
    Public Property RestartGraph() As Boolean
        Get
            Return _restartGraph
        End Get
        Set(ByVal value As Boolean)
            _restartGraph = value
        End Set
    End Property

    ''' <summary>
    ''' True to display the x-axis lines
    ''' </summary>
    Public Property ShowXAxis() As Boolean
        Get
            Return _ShowXAxis
        End Get
        Set(ByVal value As Boolean)
            _ShowXAxis = value
        End Set
    End Property

    ''' <summary>
    ''' True to show graph gridlines
    ''' </summary>
    Public Property ShowGraphGridlines() As Boolean
        Get
            Return _ShowGraphGridlines
        End Get
        Set(ByVal value As Boolean)
            _ShowGraphGridlines = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Show error message if invalid entry
    ''' </summary>
    ''' <param name="ctrl">Control in-error</param>
    ''' <param name="msg">Message to be displayed in error tooltip</param>
    Private Sub ShowError(ByVal ctrl As Control, ByVal msg As String)
        ' The message is cleared first, so a repeated message counts as new. BlinkIfDifferentError
        ' then blinks only on a real change. Passing String.Empty as msg simply removes the icon.
        With _errP
            .SetError(ctrl, String.Empty)
            .SetIconAlignment(ctrl, ErrorIconAlignment.MiddleRight)
            .SetIconPadding(ctrl, 2)
            .BlinkRate = 500
            .BlinkStyle = ErrorBlinkStyle.BlinkIfDifferentError
            .SetError(ctrl, msg)
        End With
    End Sub

    ''' <summary>
    ''' Accepts an empty range or a strictly increasing one. Both empty returns True. One empty
    ''' clears both boxes and returns True. Otherwise both are converted to Double, so min 5 and max
    ''' 5 shows the message and returns False. A conversion exception is swallowed and also yields
    ''' False, which keeps the dialog open.
    ''' </summary>
    Private Function ValidateMinMax() As Boolean
        Try

            If String.IsNullOrEmpty(uiXMin.Text) And String.IsNullOrEmpty(uiXMax.Text) Then
                Return True
            End If

            ' This mutates the text boxes, so the user sees a one-sided range discarded.
            If (String.IsNullOrEmpty(uiXMin.Text) Or String.IsNullOrEmpty(uiXMax.Text)) Then
                uiXMin.Text = String.Empty
                uiXMax.Text = String.Empty
                Return True
            End If

            ' CType from String to Double follows the current culture's number format.
            If (CType(uiXMax.Text, Double) <= CType(uiXMin.Text, Double)) Then
                MsgBox(MLString.ml_string(280, "The maximum value cannot be less than or equal to the minimum value "), MsgBoxStyle.Critical)
                Return False
            End If
            Return True
        Catch ex As System.Exception

        End Try
        Return False
    End Function

    Private Sub uiOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click

        ' ValidateChildren runs every Validating handler below. AndAlso means the min/max
        ' comparison and the copy-back happen only when all fields pass.
        If Me.ValidateChildren AndAlso ValidateMinMax() Then
            ' Each radio button's Tag holds the integer value of its EnumLayoutType. If none is
            ' checked, DisplayType keeps its previous value.
            If (uiDTStack.Checked) Then
                DisplayType = CType(CType(uiDTStack.Tag, Integer), EnumLayoutType)
            End If

            If (uiDTTile2.Checked) Then
                DisplayType = CType(CType(uiDTTile2.Tag, Integer), EnumLayoutType)
            End If
            If (uiDTTile3.Checked) Then
                DisplayType = CType(CType(uiDTTile3.Tag, Integer), EnumLayoutType)
            End If

            If (uiDTMix.Checked) Then
                DisplayType = CType(CType(uiDTMix.Tag, Integer), EnumLayoutType)
            End If

            ' Reverses the mapping used in Initialize, so the caller gets back the same 1/0/-1
            ' encoding.
            Select Case uiBlackBackgrounds.CheckState
                Case Windows.Forms.CheckState.Checked
                    GraphBackColor = 1
                Case Windows.Forms.CheckState.Unchecked
                    GraphBackColor = 0
                Case Windows.Forms.CheckState.Indeterminate
                    GraphBackColor = -1
            End Select
            ' The height text has already passed the 120-2400 range check in
            ' uiGphHeight_Validating during ValidateChildren.
            GraphHeight = CType(uiGphHeight.Text, Integer)
            GraphCount = CType(uiGphCount.Text, Integer)
            ' Trimmed here, while the validators checked the trimmed text only for emptiness.
            XMin = uiXMin.Text.Trim
            XMax = uiXMax.Text.Trim

            ' Stores both limits as empty when either one is missing, matching the rule in
            ' ValidateMinMax.
            If (String.IsNullOrEmpty(XMin) Or (String.IsNullOrEmpty(XMax))) Then
                XMin = String.Empty
                XMax = String.Empty
            End If

            SyncGraphScroll = uiSyncGraphScrolling.Checked

            CaptureDuration = uiCaptureDuration.Text
            ShowXAxis = uiShowXAxis.Checked
            ShowGraphGridlines = uiShowGraphGridlines.Checked
            RestartGraph = uiResetGraph.Checked

            ' Setting DialogResult before closing lets the caller of ShowDialog tell OK from
            ' Cancel and read the updated properties.
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes without copying any control values back, so all properties keep the values the caller
    ''' set.
    ''' </summary>
    Private Sub uiCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        Me.Close()
    End Sub

#Region "validate numeric entry"
    Private Sub uiGphHeight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles uiGphHeight.KeyPress
        ' Filters keystrokes through the shared handler's integer rule, so only characters it
        ' accepts reach the box.
        Utilities.NumericTextBoxHandler.OnKeyPress_Integer(e, False)
    End Sub

    Private Sub uiGphHeight_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uiGphHeight.Validating
        Dim rangeText As String
        ' Valid height is 120 through 2400. On failure, e.Cancel keeps focus in the box and makes
        ' ValidateChildren return False, which blocks OK.
        If (NumericTextBoxHandler.ValidateRange_Integer(uiGphHeight, 120, 2400, False)) Then
            ShowError(uiGphHeight, String.Empty)
        Else
            rangeText = " (120-2400)"
            ShowError(uiGphHeight, MLString.ml_string(281, "Value is out of range") + rangeText)
            e.Cancel = True
        End If
    End Sub

    Private Sub uiXMin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles uiXMin.KeyPress
        ' Same shared filter using its decimal rule; the X-axis limits may be fractional.
        Utilities.NumericTextBoxHandler.OnKeyPress_Decimal(e, True)
    End Sub

    Private Sub uiXMax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles uiXMax.KeyPress
        Utilities.NumericTextBoxHandler.OnKeyPress_Decimal(e, True)
    End Sub

    Private Sub uiXMin_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uiXMin.Validating
        Try
            ' An empty X limit is allowed and clears any previous error; ValidateMinMax decides
            ' later what an empty side means.
            If String.IsNullOrEmpty(uiXMin.Text.Trim) Then ShowError(uiXMin, String.Empty) : Return
            ' IsNumeric tests the untrimmed text of the sending control. On failure, focus stays
            ' in the box and OK is blocked.
            If Not IsNumeric(CType(sender, Control).Text) Then
                e.Cancel = True
                ShowError(CType(sender, Control), _invalidNumberText)
                Return

            End If
        Catch ex As System.Exception
            ' Any unexpected exception is shown as the error tooltip and treated as invalid input.
            ShowError(CType(sender, Control), ex.Message)
            e.Cancel = True
            Return
        End Try
        ShowError(CType(sender, Control), String.Empty)
    End Sub

    Private Sub uiXMax_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uiXMax.Validating
        Try
            ' Mirrors uiXMin_Validating: empty passes, non-numeric text cancels validation with
            ' the invalid-number message.
            If String.IsNullOrEmpty(uiXMax.Text.Trim) Then ShowError(uiXMax, String.Empty) : Return
            If Not IsNumeric(CType(sender, Control).Text) Then
                e.Cancel = True
                ShowError(CType(sender, Control), _invalidNumberText)
                Return

            End If
        Catch ex As System.Exception
            ShowError(CType(sender, Control), ex.Message)
            e.Cancel = True
            Return
        End Try

        ShowError(CType(sender, Control), String.Empty)

    End Sub
#End Region

    ''' <summary>
    ''' Indeterminate can only be shown from the stored -1 value. After loading, the first state
    ''' change turns ThreeState off, and an indeterminate result is forced to Unchecked. Setting
    ''' CheckState inside this handler raises it again, but that second pass finds a
    ''' non-indeterminate state and stops.
    ''' </summary>
    Private Sub uiBlackBackgrounds_CheckedChanged(sender As Object, e As EventArgs) Handles uiBlackBackgrounds.CheckStateChanged
        If (_initialized) Then
            uiBlackBackgrounds.ThreeState = False
            If uiBlackBackgrounds.CheckState = CheckState.Indeterminate Then
                uiBlackBackgrounds.CheckState = CheckState.Unchecked
            End If
        End If


    End Sub
End Class
