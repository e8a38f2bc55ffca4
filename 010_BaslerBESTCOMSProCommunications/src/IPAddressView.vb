Friend Class IPAddressView
    Private _ipAddressText As String
    Private _hostName As String

    Public Property IPAddressText() As String
        Get
            Return _ipAddressText
        End Get
        Set(ByVal value As String)
            _ipAddressText = value
        End Set
    End Property

    Public Property HostName() As String
        Get
            Return _hostName
        End Get
        Set(ByVal value As String)
            _hostName = value
        End Set
    End Property

    ''' <summary>
    ''' default constructor creates a new add device
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' constructor with old ip address for edit
    ''' </summary>
    ''' <param name="hostName">name of the device</param>
    ''' <param name="ipAddress">ip address of the device</param>
    ''' <remarks></remarks>
    Sub New(ByVal hostName As String, ByVal ipAddress As String)
        Me.New()
        Me.HostName = hostName
        Me.IPAddressText = ipAddress
        uiDescription.Text = Me.HostName
        uiIPAddress.DeviceData = "0"
        Dim address As System.Net.IPAddress = Nothing
        ' If the text does not parse, the control keeps its designer default address while
        ' IPAddressText still holds the caller's string until OK replaces it.
        If System.Net.IPAddress.TryParse(ipAddress, address) Then
            uiIPAddress.IP_Address = address
        End If
    End Sub

    ''' <summary>
    ''' For Add/Edit,  ok button press validates the data then sets the public vars for caller to reference
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiOK.Click
        ' A blank description leaves the dialog open and both properties unchanged, so the caller
        ' only sees OK with a non-empty name.
        If Not String.IsNullOrEmpty(uiDescription.Text) Then
            ' The address comes from the control, not from the constructor argument.
            IPAddressText = uiIPAddress.IPAddressText
            HostName = uiDescription.Text
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' user pressed cancel so leave for add, for edit will return to old data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiCancel.Click
        ' Properties still hold the values given to the constructor, so an edit caller can keep
        ' the old data.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only marks the field. e.Cancel is never set, so focus may still leave a blank box.
    ''' </summary>
    Private Sub uiDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uiDescription.Validating
        If String.IsNullOrEmpty(uiDescription.Text) Then
            ErrorProvider1.SetError(uiDescription, MLString.ml_string(72, "Description cannot be blank"))
        Else
            ErrorProvider1.SetError(uiDescription, String.Empty)
        End If
    End Sub
End Class
