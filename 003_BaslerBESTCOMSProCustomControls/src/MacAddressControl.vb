Imports System.Net.NetworkInformation
Imports System.Globalization

Public Class MacAddressControl
    Private _macAddress As PhysicalAddress

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        'Initialize to 0
        uiAddrByte0.Text = "0"
        uiAddrByte1.Text = "0"
        uiAddrByte2.Text = "0"
        uiAddrByte3.Text = "0"
        uiAddrByte4.Text = "0"
        uiAddrByte5.Text = "0"
    End Sub

    Public Overrides Function ToString() As String
        ' Each field is padded to two digits, so "0" and "A" come out as "00" and "0A". This reads
        ' the boxes' current text, not the stored address, so unsaved edits show up.
        Return String.Format("{0}:{1}:{2}:{3}:{4}:{5}", uiAddrByte0.Text.PadLeft(2, "0"c), uiAddrByte1.Text.PadLeft(2, "0"c), uiAddrByte2.Text.PadLeft(2, "0"c), uiAddrByte3.Text.PadLeft(2, "0"c), uiAddrByte4.Text.PadLeft(2, "0"c), uiAddrByte5.Text.PadLeft(2, "0"c))
    End Function

    Public Property MacAddress As PhysicalAddress
        Get
            'Go through all elements and make a new Physical address
            GenerateAddress()
            Return _macAddress
        End Get
        Set(ByVal value As PhysicalAddress)
            _macAddress = value
            ' Nothing or an address shorter than six bytes throws here, after the field has
            ' already taken the new value.
            InitializeControl()
        End Set
    End Property

    Private Sub InitializeControl()
        'Once we have a physical address, the array would be made up of 6 bytes. Parse each and add to the control.
        uiAddrByte0.Text = _macAddress.GetAddressBytes()(0).ToString("X").PadLeft(2, "0"c)
        uiAddrByte1.Text = _macAddress.GetAddressBytes()(1).ToString("X").PadLeft(2, "0"c)
        uiAddrByte2.Text = _macAddress.GetAddressBytes()(2).ToString("X").PadLeft(2, "0"c)
        uiAddrByte3.Text = _macAddress.GetAddressBytes()(3).ToString("X").PadLeft(2, "0"c)
        uiAddrByte4.Text = _macAddress.GetAddressBytes()(4).ToString("X").PadLeft(2, "0"c)
        uiAddrByte5.Text = _macAddress.GetAddressBytes()(5).ToString("X").PadLeft(2, "0"c)
    End Sub

    Private Sub GenerateAddress()
        Dim bytes(5) As Byte

        ' An empty or non-hex box makes this throw, so the getter fails rather than returning a
        ' partial address.
        bytes(0) = Byte.Parse(uiAddrByte0.EditValue.ToString(), NumberStyles.AllowHexSpecifier)
        bytes(1) = Byte.Parse(uiAddrByte1.EditValue.ToString(), NumberStyles.AllowHexSpecifier)
        bytes(2) = Byte.Parse(uiAddrByte2.EditValue.ToString(), NumberStyles.AllowHexSpecifier)
        bytes(3) = Byte.Parse(uiAddrByte3.EditValue.ToString(), NumberStyles.AllowHexSpecifier)
        bytes(4) = Byte.Parse(uiAddrByte4.EditValue.ToString(), NumberStyles.AllowHexSpecifier)
        bytes(5) = Byte.Parse(uiAddrByte5.EditValue.ToString(), NumberStyles.AllowHexSpecifier)

        _macAddress = New PhysicalAddress(bytes)
    End Sub

End Class
