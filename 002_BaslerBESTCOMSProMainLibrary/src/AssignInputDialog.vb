Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

''' <summary>Used to display the Configure Inputs dialog used for Multiport.</summary>
''' <remarks></remarks>
Public Class AssignInputDialog
#Region " Constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = Basler.BESTCOMSPro.Utilities.ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico")
    End Sub
#End Region

#Region " Protected Members "
    Private _app As IApplication
    Private _config As Basler.BESTCOMSPro.Utilities.ConfigType
    Private _port As IBlockIO
    Private _wasEngUnits As Boolean

    Private _helpDialog As BlockHelpView
    Private _IgnoreDynamicAssignmentWarning As Boolean

#End Region

#Region " Public Methods "
    'Overloads rather than Optional because Optional seems to break interface contract in that IntelliSense doesn't fully specify allowed methods
    ''' <summary>
    ''' Invokes the Configure Input dialog without initiating the configuration to the relay. 
    ''' </summary>
    ''' <param name="app">A reference to the application (the IApplication that describes the target relay)</param>
    ''' <param name="blockName">The unique name of the block being configured (usually the same as what is shown in the block's diagram symbol).</param>
    ''' <param name="portNumber">The block I/O port the user is configuring</param>
    ''' <param name="portType">The type of input to be configured</param>
    ''' <returns>DialogResult.Cancel if the user canceled out of the dialog.</returns>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As IApplication, ByVal blockName As String, ByVal portNumber As Integer, ByVal portType As PortType, ByVal config As ConfigType) As DialogResult
        Dim iBlock As IBlock
        Dim iInputPort As IBlockIO = Nothing

        ' The block is looked up in the block list for the given configuration, and the work is
        ' then handed to the port-based overload.
        iBlock = app.BlockList(config).GetBlock(blockName)
        If iBlock IsNot Nothing Then
            iInputPort = iBlock.GetPort(portNumber, portType)
        End If

        Return ShowDialog(owner, app, iInputPort, config)
    End Function

    ''' <summary>
    ''' Invokes the Configure Input dialog without initiating the configuration to the relay. 
    ''' </summary>
    ''' <param name="app">A reference to the application (the IApplication that describes the target relay)</param>
    ''' <param name="blockNumber">The internal index (zero-based) of the block being configured.</param>
    ''' <param name="portNumber">The block I/O port the user is configuring</param>
    ''' <param name="portType">The type of input to be configured</param>
    ''' <returns>DialogResult.Cancel if the user canceled out of the dialog.</returns>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As IApplication, ByVal blockNumber As Integer, ByVal portNumber As Integer, ByVal portType As PortType, ByVal config As ConfigType) As DialogResult
        Dim iBlock As IBlock
        Dim iInputPort As IBlockIO = Nothing

        iBlock = app.BlockList(config).GetBlock(blockNumber)
        If iBlock IsNot Nothing Then
            iInputPort = iBlock.GetPort(portNumber, portType)
        End If

        Return ShowDialog(owner, app, iInputPort, config)
    End Function


    ''' <summary>
    ''' Invokes the Configure Input dialog without initiating the configuration to the relay.
    ''' </summary>
    ''' <param name="app">A reference to the application (the IApplication that describes the target relay)</param>
    ''' <param name="inputPort">An interface pointer to the block's IO port whose assignment needs to be changed.</param>
    ''' <returns>DialogResult.Cancel if the user canceled out of the dialog.</returns>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As IApplication, ByVal inputPort As IBlockIO, ByVal config As ConfigType) As DialogResult
        _port = inputPort
        _config = config
        _app = app

        Me.uiAssignmentControl.Initialize(app)
        Me.uiAssignmentControl.SelectInput(inputPort, config, Nothing)

        ' Captured before the dialog opens, while the port still has its original display base, so
        ' that the OK handler can put engineering units back afterwards.
        _wasEngUnits = (inputPort IsNot Nothing AndAlso inputPort.DisplayBase = NumberBaseType.cnEngineeringUnits)

        Return MyBase.ShowDialog(owner)
    End Function
    ''' <summary>
    ''' No port is bound here, so the engineering-units restore never applies.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As IApplication, ByVal config As ConfigType) As DialogResult
        _port = Nothing
        _config = config
        _app = app

        Me.uiAssignmentControl.Initialize(app)

        _wasEngUnits = False

        Return MyBase.ShowDialog(owner)
    End Function

    Public Property IgnoreDynamicAssignmentWarning As Boolean
        Get
            Return Me._IgnoreDynamicAssignmentWarning
        End Get
        Set(value As Boolean)
            Me._IgnoreDynamicAssignmentWarning = value
        End Set
    End Property
    ''' <summary>Gets the assignment of the port being configured.</summary>
    ''' <returns>The port's assignment if it can be read; otherwise Nothing.</returns>
    Public Function GetAssignment() As Assignment
        ' Returns Nothing when no port is bound or when reading its assignment throws.
        Try
            Return _port.Assignment
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region " Event Handlers "
    Private Sub uiAssignmentControl_AssignmentChanged(ByVal newAssignment As Assignment) Handles uiAssignmentControl.AssignmentChanged
        If newAssignment IsNot Nothing Then
            Me.OK_Button.Enabled = True
        End If
    End Sub

    Private Sub uiAssignmentControl_AssignmentSelected(ByVal newAssignment As Assignment) Handles uiAssignmentControl.AssignmentSelected
        If newAssignment IsNot Nothing Then
            ' A selection confirms through the same OK path, so an empty selection still gets the
            ' prompt and a valid one is applied the same way.
            Me.OK_Button.PerformClick()
        End If
    End Sub

    Private Sub uiAssignmentControl_ShowBlockHelp(ByVal sender As Object, ByVal e As ShowBlockHelpEventArgs) Handles uiAssignmentControl.ShowBlockHelp
        ' Only one help window exists at a time. Later requests reuse it until it closes.
        If _helpDialog Is Nothing Then
            _helpDialog = New BlockHelpView()
            AddHandler _helpDialog.FormClosed, AddressOf HelpDialog_FormClosed
        End If

        _helpDialog.Show(Me, _app, e.BlockName)
        ' Places the help window 20 px right of this dialog and keeps its own Y. For example, with
        ' X=100 and Width=400 it moves to X=520.
        _helpDialog.SetDesktopLocation(Me.Location.X + Me.Width + 20, _helpDialog.Location.Y)

        e.Cancel = True

    End Sub

    Private Sub AssignInputDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus is set once the form is visible, because a control cannot take focus before that.
        Me.uiAssignmentControl.SetFocus()
    End Sub

    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>Applies the selected assignment to the port if the user made a valid selection.</summary>
    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim resp As DialogResult
        Dim message As String

        ' The assignment read from the control is disposed when this handler ends, on both the
        ' empty and the valid branch.
        Using newAssignment As Assignment = Me.uiAssignmentControl.GetAssignment()
            If newAssignment Is Nothing Then
                message = MLString.ml_string(48, "You have not selected a valid assignment.  The original assignment will be retained. Do you wish to close this dialog?")
                resp = CustomMessageBoxController.ShowMessage(Me, message, "", "BESTCOMS™Pro Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question, False, True)
                If (resp = System.Windows.Forms.DialogResult.Yes) Then
                    ' OK_Button has no DialogResult of its own, so answering No leaves the result
                    ' unset and the dialog stays open for another choice. Yes closes it as Cancel,
                    ' and the old assignment stays on the port.
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            Else
                If _port IsNot Nothing Then
                    _port.UpdateAssignment(newAssignment, _config, False, IgnoreDynamicAssignmentWarning)

                    'Restore engineering units if we are not changing assignment type
                    If _wasEngUnits AndAlso _port.DisplayBase <> NumberBaseType.cnEngineeringUnits Then
                        _port.DisplayBase = NumberBaseType.cnEngineeringUnits
                    End If
                End If

                ' The dialog closes as OK only after the port has been updated.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End Using

    End Sub
#End Region

#Region " Private Methods "
    Private Sub HelpDialog_FormClosed(sender As Object, e As FormClosedEventArgs)
        ' Unhook before dropping the reference, so a closed window is not kept alive by this
        ' dialog. The next request then creates a fresh one.
        RemoveHandler _helpDialog.FormClosed, AddressOf HelpDialog_FormClosed
        _helpDialog = Nothing
    End Sub

    ''' <summary>
    ''' Called from Dispose(True) after the component list is disposed. It closes any help window
    ''' that is still open.
    ''' </summary>
    Private Sub LocalDispose()
        If _helpDialog IsNot Nothing Then
            _helpDialog.Dispose()
            _helpDialog = Nothing
        End If

        If _port IsNot Nothing Then
            _port = Nothing
        End If
    End Sub
#End Region

End Class
