Public Class BridgeConnectDialog


    Private Const LOW_BRIDGE As Integer = 0
    Private Const HIGH_BRIDGE As Integer = 15
    Private _connectParms As IConnectionParms
    Private _alternatePaths As List(Of Integer)
    Private _bridgeChoosen As Integer

    ''' <summary>
    ''' Create the form and fill the combobox with bridge numbers
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Both ends are included, giving 16 entries from "Bridge 0" to "Bridge 15".
        For Counter As Integer = LOW_BRIDGE To HIGH_BRIDGE
            uiBridge.Items.Add(String.Format("Bridge {0}", Counter))
        Next
        If uiBridge.Items.Count > 0 Then
            uiBridge.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Put up the dialog; collecting the bridge number and alternate paths
    ''' </summary>
    Public Function Initialize(ByVal connectParms As IConnectionParms) As DialogResult
        ' Open the dialog through this method rather than ShowDialog, because the alternate paths
        ' dialog needs these parameters.
        _connectParms = connectParms
        Return Me.ShowDialog
    End Function

    ''' <summary>
    ''' Retrieve any alternate path
    ''' </summary>
    Public ReadOnly Property AlternatePaths() As List(Of Integer)
        Get
            Return _alternatePaths
        End Get
    End Property

    ''' <summary>
    ''' Gets the selected bridge Id(number)
    ''' </summary>
    Public ReadOnly Property BridgeChoosen() As Integer
        Get
            Return _bridgeChoosen
        End Get
    End Property

    ''' <summary>
    ''' Accept the current settings
    ''' </summary>
    Private Sub uiOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel processing
    ''' </summary>
    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' DialogForm is closing
    ''' </summary>
    Private Sub BridgeConnect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing from the title bar or with Alt+F4 reports Cancel; a close by OK (which Mono also reports as UserClosing) stays OK.
        If e.CloseReason = CloseReason.UserClosing AndAlso Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' User selected a bridge id
    ''' </summary>
    Private Sub uiBridge_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBridge.SelectedIndexChanged
        ' The bridge number is taken from the list position, which only holds because the list
        ' starts at bridge 0 with one entry per bridge in order (index 3 is "Bridge 3").
        _bridgeChoosen = uiBridge.SelectedIndex
    End Sub

    ''' <summary>
    ''' User wishes to select alternate paths
    ''' </summary>
    Private Sub uiAlternatePaths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAlternatePaths.Click
        Using AltPath As New AlternatePaths
            ' Using disposes the paths dialog once it closes; the addresses confirmed with OK are kept.
            If AltPath.ShowDialog(_connectParms) = Windows.Forms.DialogResult.OK Then
                _alternatePaths = AltPath.uiSelected.Items.Cast(Of ModBusAddressEntry)().Select(Function(entry) entry.Address).ToList()
            End If
        End Using
    End Sub

End Class
