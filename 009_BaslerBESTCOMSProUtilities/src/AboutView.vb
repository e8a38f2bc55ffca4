''' <summary>
''' A generic AboutView Dialog for displaying licensing and versioning information about a product.
''' </summary>
Partial Public Class AboutView

    ''' <summary>
    ''' A structure that holds company information to be used in About View.
    ''' </summary>
    Public Structure CompanyInformation
        Public Name As String
        Public Address As String
        Public Phone As String
        Public Fax As String
        ''' <summary>
        ''' An empty Url leaves the link label without a link.
        ''' </summary>
        Public WebsiteInfo As CompanyWebsiteInformation
    End Structure

    ''' <summary>
    ''' A structure that holds company website information to be used in About View.
    ''' </summary>
    Public Structure CompanyWebsiteInformation
        Public DisplayDescription As String
        Public Url As String
    End Structure

    ''' <summary>
    ''' A structure that holds product information to be used in About View.
    ''' </summary>
    Public Structure ProductInformation
        Public Name As String
        Public Description As String
        Public CopyrightYears As String
        Public CatalogNumber As String
    End Structure

    ''' <summary>
    ''' A structure that holds build information to be used in About View.
    ''' <remarks>Note that version data should be in string form.</remarks>
    ''' </summary>
    Public Structure BuildInformation
        ''' <summary>
        ''' Chooses between each pair of strings below, in both the general and the detailed
        ''' view. A Ctrl+Alt drop on uiInfo clears it at run time.
        ''' </summary>
        Public HideFullVersions As Boolean
        Public BasicInfo As String
        Public BasicInfoFullVersions As String
        ''' <summary>
        ''' False hides the build info button.
        ''' </summary>
        Public AllowDetailedInfo As Boolean
        Public DetailedInfo As String
        Public DetailedInfoFullVersions As String
    End Structure

    ' Holds information about the company that provided the application
    Private _companyInfo As CompanyInformation

    ' Holds information about the product
    Private _productInfo As ProductInformation

    ' Holds information about the build
    Private _buildInfo As BuildInformation

    Private _testMode As Boolean = False

    ''' <summary>
    ''' Initializes a new instance of the <see cref="AboutView"/> WinForm.
    ''' </summary>
    ''' <param name="testMode">Test mode flag used to check for updates. If True, update will be performed on debug mode.
    ''' Otherwise, updates will default to release mode and user will not have option to select build.</param>
    Public Sub New(testMode As Boolean)
        InitializeComponent()
        _testMode = testMode
    End Sub

    ''' <summary>
    ''' Initializes the About View form.
    ''' </summary>
    ''' <param name="companyInfo">Company information.</param>
    ''' <param name="productInfo">Product information.</param>
    ''' <param name="buildInfo">Build information.</param>
    ''' <param name="title">The form title.</param>
    ''' <param name="companyImage">The company image to display to fill the left side of the About Screen.</param>
    ''' <remarks>The <paramref name="companyImage"/> is optional.</remarks>
    Public Sub Initialize(ByVal companyInfo As CompanyInformation, ByVal productInfo As ProductInformation,
                             ByVal buildInfo As BuildInformation, ByVal title As String, Optional ByVal companyImage As Image = Nothing)
        ' These are structures, so they are copied by value. The formatting below changes only
        ' this form's copies, and each Initialize call starts from the caller's raw values.
        _companyInfo = companyInfo
        _productInfo = productInfo
        _buildInfo = buildInfo

        Text = title

        ' Load the company image if provided
        uiCompanyImageBox.Image = companyImage

        ' If copyright years were provided, add this to the copyright within the product information object
        If Not String.IsNullOrEmpty(_productInfo.CopyrightYears) Then

            ' Add the company name to the copyright
            Dim copyrightCompanyName As String = _companyInfo.Name
            ' Must run before InitGeneralInformation, which reads these formatted fields.
            _productInfo.CopyrightYears = String.Format(MLString.ml_string(19, "Copyright © {0}, {1}"), _productInfo.CopyrightYears, copyrightCompanyName)

            ' If catalog number was provided format it within the product information object
            If Not String.IsNullOrEmpty(_productInfo.CatalogNumber) Then

                _productInfo.CatalogNumber = String.Format(MLString.ml_string(20, "Refer to Catalog Number: {0}"), _productInfo.CatalogNumber)

            End If

        End If

        ' If detailed info not allowed set buildinfo button to not visible
        If Not _buildInfo.AllowDetailedInfo Then
            ' Nothing here makes the button visible again. When detailed info is allowed, it
            ' stays as the designer set it.
            uiBuildInfoButton.Visible = False
        End If

        ' Display the general information
        InitGeneralInformation()
        InitContactInfo()

        InitWebsiteLink()

    End Sub

    ''' <summary>
    ''' Initializes the general information in the info box.
    ''' </summary>
    Private Sub InitGeneralInformation()

        ' Get basic info 
        Dim buildInfo As String = _buildInfo.BasicInfo

        ' check to see if we should show the full version
        If Not _buildInfo.HideFullVersions Then
            buildInfo = _buildInfo.BasicInfoFullVersions
        End If

        Dim company As String = _companyInfo.Name
        Dim product As String = _productInfo.Name
        Dim description As String = _productInfo.Description
        Dim copyright As String = _productInfo.CopyrightYears
        Dim catalogNum As String = _productInfo.CatalogNumber

        ' If Company name isn't empty add a double line break
        If Not String.IsNullOrEmpty(company) Then
            company = company & vbCrLf & vbCrLf
        End If

        ' If product name and description were provided format addition of information appropriately
        If Not String.IsNullOrEmpty(product) AndAlso Not String.IsNullOrEmpty(description) Then
            ' When a description follows, one break keeps the name and description on adjacent
            ' lines. A name on its own gets the double break that separates blocks.
            product = product & vbCrLf
        ElseIf Not String.IsNullOrEmpty(product) Then
            product = product & vbCrLf & vbCrLf
        End If

        ' If a description was provided add a double line break
        If Not String.IsNullOrEmpty(description) Then
            description = description & vbCrLf & vbCrLf
        End If

        ' If copyright years and catalog number were provided format addition of information appropriately 
        If Not String.IsNullOrEmpty(copyright) AndAlso Not String.IsNullOrEmpty(catalogNum) Then
            copyright = copyright & vbCrLf
        ElseIf Not String.IsNullOrEmpty(copyright) Then
            copyright = copyright & vbCrLf & vbCrLf
        End If

        ' If Catalog Number isn't empty add a double line break
        If Not String.IsNullOrEmpty(catalogNum) Then
            catalogNum = catalogNum & vbCrLf & vbCrLf
        End If

        ' Empty parts add nothing, so missing fields leave no blank lines. Build info comes
        ' last and has no trailing break.
        Dim generalInfo As String = company & product & description & copyright & catalogNum & buildInfo

        ' Display the info in the text box
        UpdateInfoText(generalInfo)

    End Sub

    ''' <summary>
    ''' Initializes the company contact information.
    ''' </summary>
    Private Sub InitContactInfo()

        Dim company As String = _companyInfo.Name
        Dim adress As String = _companyInfo.Address
        Dim phone As String = _companyInfo.Phone
        Dim fax As String = _companyInfo.Fax

        ' If Company name isn't empty add a line break
        If Not String.IsNullOrEmpty(company) Then
            company = company & vbCrLf
        End If

        ' If Address isn't empty add a line break
        If Not String.IsNullOrEmpty(adress) Then
            adress = adress & vbCrLf
        End If

        ' If phone number wasn't empty format appropriately
        If Not String.IsNullOrEmpty(phone) Then
            phone = String.Format(MLString.ml_string(21, "Phone:  {0}"), phone) & vbCrLf
        End If

        ' If fax number wasn't empty format appropriately
        If Not String.IsNullOrEmpty(fax) Then
            ' Fax is the last line, so it gets no trailing break.
            fax = String.Format(MLString.ml_string(22, "Fax:  {0}"), fax)
        End If

        ' Display the contact information
        uiContactInfo.Text = MLString.ml_string(23, "For information concerning this product, please contact:") & vbCrLf & vbCrLf & company & adress & phone & fax

    End Sub

    ''' <summary>
    ''' Initializes the link that points to the company's web site.
    ''' </summary>
    Private Sub InitWebsiteLink()

        ' A failure here is shown in a message box and does not stop Initialize.
        Try
            With uiWebsite

                ' Removes links from an earlier call before any new link is added.
                .Links.Clear()

                If Not String.IsNullOrEmpty(_companyInfo.WebsiteInfo.Url) Then

                    ' Use the Text property if it was provided, otherwise use the URL.
                    If String.IsNullOrEmpty(_companyInfo.WebsiteInfo.DisplayDescription) Then
                        .Text = _companyInfo.WebsiteInfo.Url
                    Else
                        .Text = _companyInfo.WebsiteInfo.DisplayDescription
                    End If

                    ' The whole label text is one link. Its LinkData is the URL, which
                    ' uiWebsite_LinkClicked reads back.
                    .Links.Add(0, .Text.Length, _companyInfo.WebsiteInfo.Url)

                End If

            End With
        Catch ex As Exception
            HandleException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Launches the Web browser with the company's web site URL.
    ''' </summary>
    Private Sub uiWebsite_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles uiWebsite.LinkClicked

        Try
            Dim link As String = CStr(e.Link.LinkData)

            ' In VB, comparing a string with Nothing treats Nothing as an empty string, so
            ' both null and empty link data are skipped.
            If link <> Nothing Then
                System.Diagnostics.Process.Start(link)
            End If
        Catch ex As Exception
            HandleException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the dialog.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Close()
    End Sub

    ''' <summary>
    ''' Initializes and displays information about the system.
    ''' </summary>
    Private Sub btnSystemInfo_Click(sender As Object, e As EventArgs) Handles btnSystemInfo.Click

        Try
            ' Refresh inside UpdateInfoText paints this message before the calls below, which
            ' run on the UI thread.
            UpdateInfoText(MLString.ml_string(24, "Retrieving System Information...")) ' Inform the user that the system info is being retrieved

            'Reference the WindowsMachineInterface's instance information and update to string values
            Dim windowsPC As WindowsUtilities.WindowsMachineInterface = New WindowsUtilities.WindowsMachineInterface

            'Use the .NET detection class
            Dim dotNetVersion As New DotNetFrameworkDetection

            Dim machineInpoint As WindowsUtilities.WindowsMachineInterface = windowsPC

            Dim tPM As String = machineInpoint.TotalPhysicalMemory

            If (IsNumeric(tPM)) Then
                ' For example, "8589934592" / 1024000 = 8388.608, which CLng rounds to 8389. A
                ' non-numeric value is shown as returned.
                tPM = String.Format(MLString.ml_string(25, "{0} MB"), CLng(Long.Parse(machineInpoint.TotalPhysicalMemory) / 1024000.0).ToString())
            End If

            Dim sep As Char() = "|".ToCharArray
            ' Only the text before the first "|" is shown as the OS name.
            Dim osInfo As String() = machineInpoint.OsName.ToString.Split(sep)

            Dim sb As New System.Text.StringBuilder
            sb.Append(String.Format(MLString.ml_string(26, "Computer Name = {0}"), windowsPC.ComputerName) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(27, "Computer Manufacturer = {0}"), windowsPC.Manufacturer) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(28, "Computer Model = {0}"), windowsPC.Model) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(29, "OS Name = {0}"), osInfo(0)) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(30, "OS Version = {0}"), windowsPC.OSVersion) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(31, "System Type = {0}"), windowsPC.SystemType) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(32, "Total Physical Memory = {0}"), tPM) & vbNewLine)
            sb.Append(String.Format(MLString.ml_string(33, "Windows Directory = {0}"), windowsPC.WindowsDirectory))

            sb.Append(vbNewLine & vbNewLine)

            sb.Append(dotNetVersion.GetVersions)

            UpdateInfoText(sb.ToString())

        Catch ex As Exception
            HandleException(ex)
            ' Replaces the "Retrieving" message so it does not stay on screen after a failure.
            UpdateInfoText(MLString.ml_string(34, "<Information Unavailable>"))
        End Try

    End Sub

    ''' <summary>
    ''' Displays the build information.
    ''' </summary>
    ''' <remarks>The information is retrieved from <see cref="_buildInfo"/>.</remarks>
    Private Sub uiBuildInfoButton_Click(sender As Object, e As EventArgs) Handles uiBuildInfoButton.Click
        Dim detailedInfo As String = _buildInfo.DetailedInfo

        ' check to see if we should show the full version
        If Not _buildInfo.HideFullVersions Then
            detailedInfo = _buildInfo.DetailedInfoFullVersions
        End If
        UpdateInfoText(detailedInfo)

    End Sub

    ''' <summary>
    ''' Displays the product and company information.
    ''' </summary>
    Private Sub uiGeneralInfoButton_Click(sender As Object, e As EventArgs) Handles uiGeneralInfoButton.Click

        ' Rebuilds the general text, replacing any system or build info currently shown.
        InitGeneralInformation()

    End Sub

    ''' <summary>
    ''' Updates the text in the information rich text box.
    ''' </summary>
    ''' <param name="info">The information to be displayed.</param>
    ''' <remarks>This method avoids slowing the application and keeps the UI responsive by forcing the display
    ''' to be refreshed.</remarks>
    Private Sub UpdateInfoText(ByVal info As String)

        uiInfo.Text = info
        ' Refresh repaints at once. Without it, text set just before a long synchronous call
        ' would not appear until that call returned.
        Refresh()

    End Sub

    ''' <summary>
    ''' Displays a summary of the exception.
    ''' </summary>
    ''' <param name="ex">The exception to be displayed.</param>
    Private Shared Sub HandleException(ByVal ex As Exception)

        ' Limit stack trace to 500 characters
        Dim tmpStackTrace As String = ex.StackTrace
        If tmpStackTrace.Length > 500 Then
            tmpStackTrace = tmpStackTrace.Substring(0, 500) & vbCrLf & "..." 'MLHIDE
        End If

        ' Display the exception
        MessageBox.Show(ex.Message & vbCrLf & vbCrLf & tmpStackTrace)

    End Sub


    ''' <summary>
    ''' Conditionally starts a drag.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>This method begins a drag only if the right mouse button is down during the move.</remarks>
    Private Sub uiCompanyImageBox_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uiCompanyImageBox.MouseMove

        ' A right-button drag from the company image starts the drag that uiInfo accepts while
        ' Ctrl and Alt are held. The drop handler never reads the "Test" payload and checks
        ' only the keys.
        If e.Button = MouseButtons.Right Then

            ' Start a move drag on Me.uiCompanyImageBox. The Data is "Test". 
            Me.DoDragDrop("Test", DragDropEffects.Move) ' MLHIDE

        End If

    End Sub


    ''' <summary>
    ''' Displays detailed information in the uiInfo control when a drop occurs.
    ''' </summary>
    ''' <param name="sender">Source of the event. </param>
    ''' <param name="e"> <see cref="DragEventArgs"/> object that contains the event args.</param>
    Private Sub uiInfo_DragDrop(sender As Object, e As DragEventArgs) Handles uiInfo.DragDrop

        ' Check if the Ctrl and Alt keys were pressed when the Drop occurred inside the rich text box
        If ((e.KeyState And 40) = 40) Then

            ' The data from the drag source is moved into the control.
            _buildInfo.HideFullVersions = False
            ' 40 = Ctrl (8) + Alt (32); no mouse button bit is required on drop. Clearing
            ' HideFullVersions shows full versions for the rest of this dialog's life,
            ' including in the build info view.
            InitGeneralInformation()

        End If

    End Sub

    ''' <summary>
    ''' Sets the effect on DragEnter.
    ''' </summary>
    ''' <param name="sender">Source of the event. </param>
    ''' <param name="e"> <see cref="DragEventArgs"/> object that contains the event args.</param>
    Private Sub uiInfo_DragEnter(sender As Object, e As DragEventArgs) Handles uiInfo.DragEnter

        ' Check if the Ctrl key and Alt key were pressed
        If ((e.KeyState And 42) = 42) Then

            ' 42 = right button (2) + Ctrl (8) + Alt (32). Without the Move effect the drop is
            ' refused and uiInfo_DragDrop never runs.
            e.Effect = DragDropEffects.Move

        End If

    End Sub


End Class
