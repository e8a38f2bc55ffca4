Imports Basler.BESTCOMSPro.Utilities
Imports System.Net

Public Class EZIPAddressControl
    Inherits EZSettingsControl

    ''' <summary>
    ''' Holds the last accepted text of each field. An out-of-range entry restores all four fields
    ''' from here.
    ''' </summary>
    Private _ipCache As String() = {"", "", "", ""}
    Private _ignoreIPTextChange As Boolean
    Private Const IP_ADDR_MIN As String = "0"
    Private Const IP_ADDR_MAX As String = "255"
    Private Const IP_ADDR_INC As String = "1"
    Private Const IP_ADDR_FORMAT As String = "#0"
    ''' <summary>
    ''' This is a snapshot of the address text taken only while initialization is still running.
    ''' Edits are compared against it to decide whether the control is dirty.
    ''' </summary>
    Private _Text As String
    ''' <summary>
    ''' While this is True, DXSetValue leaves the fields alone, so a refresh cannot overwrite
    ''' unsaved edits.
    ''' </summary>
    Private IsDirty As Boolean

    Public Sub New()
        InitializeComponent()
        InitControl()
    End Sub

    ''' <summary>
    ''' Initialize the control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitControl()
        Prop_DataTypeFmt = New DXPropertyDataTypeFmt("0|{0:0}")
        Me.Prop_NumericRange = New DXPropertyNumericRange(String.Format("{0},{1},{2}", IP_ADDR_MIN, IP_ADDR_MAX, IP_ADDR_INC))
        ' This lets an octet of 0 pass the range check in the TextChanged handler.
        Me.Prop_NumericRange.AllowZero = True
    End Sub


#Region " DX Data Exchange "

    ''' <summary>
    '''     Set the value into the control.
    ''' </summary>
    ''' <param name="val">The value to put into the control</param>
    ''' <remarks>Used to set data into all the sub controls so that the settings version (in val) and
    ''' the display settings (plugin controls) are the same</remarks>
    Public Overrides Sub DXSetValue(val As String, Optional context As String = "")

        ' Default behavior
        If Not Me.IsDirty Then

            ' When the value is blank and a warning is wanted, the fields keep whatever text they
            ' already had.
            If (ShowWarningIfBlank AndAlso String.IsNullOrEmpty(val)) Then
                ShowWarning(Me.uiIP4, WarningIfBlankMsg)
                Return
            End If

            ShowWarning(Me.uiIP4, String.Empty)

            ' A negative or non-numeric string throws out of this method; a blank one reads as 0.
            ' For "16909060", the bytes come back lowest first as 04 03 02 01 00 00 00 00.
            Dim ips As Byte() = BitConverter.GetBytes(If(String.IsNullOrEmpty(val), 0UL, Convert.ToUInt64(val)))

            ' Need to stick them in backwards,
            Dim revips = New Byte(3) {}

            ' This takes bytes 3 down to 0, which gives 01 02 03 04, or 1.2.3.4. Bytes above the
            ' lowest four are dropped.
            revips = Me.ReverseByteOrder(ips)

            ' Take the last four bytes from the array
            Me.IPAddress = New IPAddress(revips)

            ' Save the cache
            SaveIPCache()
        End If


    End Sub

    ''' <summary>
    ''' Reverses the byte array
    ''' </summary>
    ''' <param name="IPary"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReverseByteOrder(IPary() As Byte) As Byte()
        Dim rev As Byte() = New Byte(3) {}

        For i = 0 To 3
            rev(i) = IPary(3 - i)
        Next

        Return rev
    End Function
    ''' <summary>
    '''     Sets all the controls stored on this control to the specified read-only state.
    ''' </summary>
    ''' <param name="ro">If true then all the controls become read-only</param>
    Public Overrides Sub DXReadOnly(ro As Boolean)

        Me.uiIP1.ReadOnly = ro
        Me.uiIP2.ReadOnly = ro
        Me.uiIP3.ReadOnly = ro
        Me.uiIP4.ReadOnly = ro
    End Sub

    ''' <summary>
    ''' gets and sets the address as text
    ''' </summary>
    ''' <value>xxx.xxx.xxx.xxx</value>
    ''' <returns>xxx.xxx.xxx.xxx</returns>
    ''' <remarks></remarks>
    Public Property IPAddressText() As String
        Get
            ' If any single field is empty, the whole address reads as 0.0.0.0.
            If String.IsNullOrEmpty(uiIP1.Text) OrElse String.IsNullOrEmpty(uiIP2.Text) OrElse String.IsNullOrEmpty(uiIP3.Text) OrElse String.IsNullOrEmpty(uiIP4.Text) Then
                Return "0.0.0.0"
            End If

            ' IPAddress.Parse throws when an octet exceeds 255. The IPAddress getter therefore
            ' depends on the TextChanged range check keeping each field within 0 to 255.
            Return String.Format("{0}.{1}.{2}.{3}", ParseIP(uiIP1.Text), ParseIP(uiIP2.Text), ParseIP(uiIP3.Text), ParseIP(uiIP4.Text))

        End Get

        Set(ByVal value As String)

            Try
                ' Text without a dot, including an empty string, sets all four fields to 0. A
                ' Nothing value throws and is swallowed, which leaves the fields unchanged.
                If Not value.Contains(".") Then
                    uiIP1.Text = "0"
                    uiIP2.Text = "0"
                    uiIP3.Text = "0"
                    uiIP4.Text = "0"
                Else
                    ' With fewer than four parts, the fields assigned before the index error keep
                    ' their new text. For example, "1.2" changes only uiIP1 and uiIP2. Parts
                    ' beyond the fourth are ignored.
                    Dim ips() As String = value.Split("."c)
                    ' Each assignment raises TextChanged, so the range and dirty logic runs once
                    ' per field.
                    uiIP1.Text = ParseIP(ips(0))
                    uiIP2.Text = ParseIP(ips(1))
                    uiIP3.Text = ParseIP(ips(2))
                    uiIP4.Text = ParseIP(ips(3))
                End If


            Catch ex As Exception

            End Try

        End Set

    End Property

    Private Function ParseIP(ip As String) As String
        Dim ipret As String = String.Empty
        ' Only leading zeros are removed, so "007" becomes "7" and "000" becomes "0". Other
        ' characters pass through unchanged.
        ipret = ip.TrimStart("0"c)


        If String.IsNullOrEmpty(ipret) Then
            ipret = "0"
        End If

        Return ipret
    End Function

    Public Property IPAddress() As IPAddress

        Get
            'return the value of the control in and ipaddress object.
            Return IPAddress.Parse(IPAddressText)

        End Get

        Set(ByVal value As IPAddress)

            ' A Nothing value throws here, before any field text changes.
            value.GetAddressBytes()

            'set the ip value into this control.
            Me.IPAddressText = value.ToString()


        End Set

    End Property

    Private Function ReverseByteOrder(ipaddr As IPAddress) As IPAddress


        Dim b As Byte() = ipaddr.GetAddressBytes()
        Dim rev As Byte() = New Byte(3) {}

        For i = 0 To 3
            rev(i) = b(b.Length - 1 - i)
        Next

        Return New IPAddress(rev)
    End Function

    ''' <summary>
    '''     Convert a dotted IP address control values to a big endian format.
    ''' </summary>
    ''' <param name="IPaddressBytes">Byte() contains the ip address</param>
    ''' <returns>long in a big endian format.</returns>
    ''' <remarks></remarks>
    Private Function IPAddressBytesToBigEndianNumber(IPaddressBytes As Byte()) As Long
        Dim num As Long

        For i = 0 To IPaddressBytes.Length - 1
            num += (Convert.ToInt64(IPaddressBytes(i)) Mod 256) * Convert.ToInt64(Math.Pow(256, i))
        Next

        Return num
    End Function

    ''' <summary>
    '''     Convert ip address bytes to a little endian number.
    ''' </summary>
    ''' <param name="IPaddressBytes">The raw ip address</param>
    ''' <returns>long in little endian format.</returns>
    ''' <remarks></remarks>
    Private Function IPAddressBytesToLittleEndianNumber(IPaddressBytes As Byte()) As Long
        Dim num As Long

        For i = IPaddressBytes.Length - 1 To 0 Step -1
            num += (Convert.ToInt64(IPaddressBytes(i)) Mod 256) * Convert.ToInt64(Math.Pow(256, 3 - i))
        Next

        Return num
    End Function

#End Region

#Region " Private "
    ''' <summary>
    '''     Get the address from the control and convert to an IPAddress
    ''' </summary>
    ''' <returns>IPAddress object</returns>
    ''' <remarks></remarks>
    Private Function GetIPAdress() As IPAddress
        'converts each octate into a 32-bit count to create the IpAddress object
        Dim addr As Long = 0
        addr += ConvertTextToInt(uiIP4)
        addr += 256 * ConvertTextToInt(uiIP3)
        addr += CLng(256 ^ 2 * ConvertTextToInt(uiIP2))
        addr += CLng(256 ^ 3 * ConvertTextToInt(uiIP1))
        Return New IPAddress(addr)
    End Function

    ''' <summary>
    '''     Convert a text control to an integer number
    ''' </summary>
    ''' <param name="ctl">Control to covert</param>
    ''' <returns>Integer representation of the text in the control</returns>
    ''' <remarks></remarks>
    Private Function ConvertTextToInt(ctl As Control) As Integer
        If IsNumeric(ctl.Text) Then
            Return CType(ctl.Text, Integer)
        Else
            Return 0
        End If
    End Function
#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' handles the keydowns
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiIPX_KeyDown(sender As Object, e As KeyEventArgs) Handles uiIP1.KeyDown, uiIP2.KeyDown, uiIP3.KeyDown, uiIP4.KeyDown
        MyBase.ProcessKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' process the key press to make sure that ONLY numbers are entered into the properties
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiIPX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles uiIP1.KeyPress, uiIP2.KeyPress, uiIP3.KeyPress, uiIP4.KeyPress

        'this is an integer
        If NumericTextBoxHandler.OnKeyPress_Integer(e, False) Then 'this was a numeric key, save the contents of the control.
            ' KeyPress is raised before the character reaches the text box, so the cache captures
            ' the text as it was before this keystroke.
            SaveIPCache()
        End If
    End Sub

    ''' <summary>
    ''' Handles the text change event for the fields
    ''' </summary>
    ''' <param name="sender">the sender control</param>
    ''' <param name="e">the event args</param>
    ''' <remarks></remarks>
    Private Sub uiIPX(sender As Object, e As EventArgs) Handles uiIP1.TextChanged, uiIP2.TextChanged, uiIP3.TextChanged, uiIP4.TextChanged

        'ignore the ip text change, which is used to suppress this handler from triggering when we are setting the 
        'value when undoing an invalid change
        If Not Me._ignoreIPTextChange Then

            'set the dirty flag when we get a change event and we have completed a configuration

            If Not Me.InitControlDataUpdateComplete Then
                ' During initialization, changes only refresh the snapshot. There is no blank
                ' replacement, no range check and no dirty flag.
                Me._Text = Me.IPAddressText 'this is a fix to not mess up the IsDirty on initcontrolcomplete at the end.
                Return
            End If

            'blank values will be set to zero.

            If DirectCast(sender, Control).Text = String.Empty Then
                ' The flag stops the "0" assignment from re-entering this handler. A cleared field
                ' becomes 0 without being marked dirty.
                Me._ignoreIPTextChange = True
                DirectCast(sender, Control).Text = "0"
                Me._ignoreIPTextChange = False
                Return

            End If

            ' If the field is out of range, all four fields are reverted, not just the sender, and
            ' IsDirty keeps its value.
            If Not NumericTextBoxHandler.ValidateRange_Integer(sender, CInt(Me.Prop_NumericRange.Min), CInt(Me.Prop_NumericRange.Max), Me.Prop_NumericRange.AllowZero) Then
                'reset all the fields to the cached values

                Me.LoadIPCache()


                Return

            End If

            'Here's the interesting thing. A simple text box control will set the dirty property if anytthing at all changes
            'in the text, throughout the typing across various fields. You wont see a textbox go dirty 
            'over and over again as you move from field to field as the ip address is piecemealed together.
            'only when you're done will it go dirty - when the text is completely unequal to what it was when you first
            'points to the control.

            'That's what we accomplish here. Follow threw with this condition only if we arent coming into focus
            'when we're entering data in the textbox. 
            'make sure then that we arent coming into focus as we transition between fields for actual data entry as that
            'will set the dirty flag inappropriately to true. A null transition upon entering, or leaving a group of ips is not 
            'a dirty operation, thus the += focused condition.
            If (_Text.Trim <> Me.IPAddressText.Trim) And (uiIP1.Focused Or uiIP2.Focused Or uiIP3.Focused Or uiIP4.Focused) Then
                'set the control to dirty.
                Me.IsDirty = True

            End If


        End If

    End Sub

    ''' <summary>
    ''' Validating is raised when focus leaves the whole control, so moving between octets does not
    ''' save.
    ''' </summary>
    Private Sub EZIPAddressControl_Validating(sender As Object, e As System.EventArgs) Handles Me.Validating

        'save the dirty, valid data.
        Me.SaveData()
    End Sub

    Private Function ValidateData() As Boolean
        'ip4 will not be blank, one cant get it blank. .. all others can be.
        If Me.ShowWarningIfBlank Then
            If String.IsNullOrEmpty(Me.uiIP1.Text) Or String.IsNullOrEmpty(Me.uiIP2.Text) Or String.IsNullOrEmpty(Me.uiIP3.Text) Or String.IsNullOrEmpty(Me.uiIP4.Text) Then
                Me.ShowWarning(Me.uiIP4, WarningIfBlankMsg)
                Return False
            End If
        Else
            Me.ShowWarning(Me.uiIP4, String.Empty)
        End If

        Return True
    End Function

    Private Sub SaveData()


        ' Only user edits set IsDirty, so loading a value never sends it back out.
        If Me.CanSave AndAlso Me.IsDirty Then

            'if there is a custom validation proc, call it
            Dim invalidreason As String = String.Empty
            ' On failure IsDirty stays True, so the next Validating tries to save again.
            If Not ValidateDataCustom(Me, invalidreason) Then
                ShowError(Me.uiIP4, invalidreason)
                Return

            End If

            ShowError(Me.uiIP4, String.Empty)


            If Me.ValidateData() Then

                'If the number is 1.2.3.4, then it is stored as 1.4.3.2. 
                'In hex, the ip address is formed as so: 0xAABBCCDD where AA = first 8 bit address, BB = the second 8 bit address, etc. 
                'The conversion of this number to an IP string would be 0xDDCCBBAA -> DD = fourth, CC = third, etc. (4.3.2.1)
                'The fourth digit is most significant, and that number cascades down to the first, least significant number.
                Dim ipBytes As UInteger = BinaryUtils.ByteArrayToUInt32(Me.IPAddress.GetAddressBytes())

                'in embedded programming, native format is little endian. So the low order byte is stored at the low address - For example 
                '* On Intel-based embedded systems (x86–based PCs, et al), the least significant bytes (LSB) are stored at the lower addresses. 
                'For example, a 32-bit integer stored at address '400' would have its lsb at 400, the second byte at 401, the third byte at 
                '402, and the most significant byte (MSB) would be at address 403.
                ipBytes = Convert.ToUInt32(IPAddressBytesToLittleEndianNumber(Me.IPAddress.GetAddressBytes()))


                Fnvalchanged.Invoke(ipBytes.ToString(), Me)
                EvtDataSaved()
                ' Clearing the flag lets DXSetValue refresh the fields again.
                Me.IsDirty = False
            End If
        End If

    End Sub

    Private Sub SaveIPCache()
        _ipCache(0) = uiIP1.Text
        _ipCache(1) = uiIP2.Text
        _ipCache(2) = uiIP3.Text
        _ipCache(3) = uiIP4.Text
    End Sub

    Private Sub LoadIPCache()
        ' Suppressing TextChanged keeps the restore from re-running the range check or the dirty
        ' comparison.
        Me._ignoreIPTextChange = True
        uiIP1.Text = _ipCache(0)
        uiIP2.Text = _ipCache(1)
        uiIP3.Text = _ipCache(2)
        uiIP4.Text = _ipCache(3)
        Me._ignoreIPTextChange = False
    End Sub

#End Region

    ''' <summary>
    ''' gets the text of the control
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Description("Text")> _
    <System.ComponentModel.Category("EZProperties")> _
    <System.ComponentModel.Localizable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(ComponentModel.DesignerSerializationVisibility.Visible)> _
    Public Overrides Property Text As String
        Get
            Return IPAddressText
        End Get
        Set(value As String)
            Me.IPAddressText = value
        End Set
    End Property
End Class
