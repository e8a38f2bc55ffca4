Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports System.Text

''' <summary>
''' Modal dialog that lets a user request an activation key by email or clipboard, then apply a
''' pasted key that can change the security level it returns. ShowDialog has to be the entry point:
''' it stores the caller's level, loads the saved company name, and fetches the key and IV that
''' every ParseKey call here depends on before the form opens. Activate runs ValidateKey, which
''' checks expiry and key type, and then SaveKey, which parses the key again and hands it to the
''' site-license or workstation saver. Each saver scans the ActivationKeys table for a matching
''' record and either updates it by ID or inserts a new one. Callers read SecurityLevel after the
''' dialog closes.
''' </summary>
Friend Class ActivationDialog
    Private _developerMode As Boolean = False
    Private _companyName As String = String.Empty
    Private _workstationName As String = String.Empty
    ''' <summary>
    ''' Starts as the caller's level and is replaced only when a key passes ValidateKey, so closing
    ''' without activating returns the level unchanged.
    ''' </summary>
    Private _securityLevel As Byte
    ''' <summary>
    ''' Filled in ShowDialog; ValidateKey, SaveKey and both savers all parse with _desKey and
    ''' _desIV, so these must be set before any key is checked.
    ''' </summary>
    Private _desKey As String = String.Empty
    Private _desIV As String = String.Empty

    Public Overloads Function ShowDialog(developerMode As Boolean, currentSecurityLevel As Byte) As DialogResult
        _developerMode = developerMode
        _securityLevel = currentSecurityLevel

        Me.lblActivateStatus.Visible = False

        _companyName = AppDatabase.ReadSettingShared(AppSettingsEnum.CompanyName, String.Empty)
        ' A stored value of "Not Found" counts as no company name, so the box starts blank instead
        ' of showing that text.
        If _companyName = "Not Found" Then _companyName = String.Empty

        Me.uiCompanyName.Text = _companyName

        ' Used only in the request text; ValidateKey compares workstation keys against
        ' My.Computer.Name directly.
        _workstationName = My.Computer.Name

        Dim errorMessage As New System.Text.StringBuilder
        errorMessage.AppendLine(MLString.ml_string(184, "To activate this product, or request increased permissions, enter the Company Name and use the EMail button to request an Activation Key from Basler Electric."))
        errorMessage.AppendLine(MLString.ml_string(98, "If you already have an Activation Key, copy it into the box and press Activate."))

        Me.uiActivationError.Text = errorMessage.ToString

        _desKey = ShellUtils.ccToolWrapper.Key
        _desIV = ShellUtils.ccToolWrapper.IV

        ' Setting uiCompanyName.Text above may already have rebuilt the request through
        ' TextChanged, but that ran before _workstationName was set, so the request is rebuilt
        ' here with both values.
        ShowActivationRequest()

        ' Blocks until the form closes; the caller then reads SecurityLevel for the result.
        Return MyBase.ShowDialog
    End Function

    Public ReadOnly Property SecurityLevel As Byte
        Get
            Return _securityLevel
        End Get
    End Property

    Private Sub uiEmail_Click(sender As Object, e As EventArgs) Handles uiEmail.Click
        'Launch Email client
        Me.lblActivateStatus.Visible = False

        Dim emailAddress As String = AppDatabase.ReadSystemSettingShared(SystemSettingEnum.ActivationEmail)
        ' The parts are joined as "mailto:address?subject=...&body=...", and the %0A sequences in
        ' the body encode line breaks for the mail client.
        Dim hrefAddress = String.Format("mailto:{0}", emailAddress)
        Dim subject = MLString.ml_string(100, "subject=BestcomsPro Request Activation Key")
        Dim boby As New Text.StringBuilder
        boby.AppendLine("body=I would like to receive an activation key for the BESTCOMSPro product. %0A")
        boby.AppendLine(String.Format("%0ACompany Name:   {0}", Me.uiCompanyName.Text))
        boby.AppendLine(String.Format("%0AWorkstation ID:    {0}", _workstationName))

        Try
            System.Diagnostics.Process.Start(String.Format("{0}?{1}&{2}", hrefAddress, subject, boby.ToString))
        Catch ex As Exception
            ' If starting the mailto link throws, the exception is logged and the same request
            ' text is shown in a message box so the user can send it another way.
            EventUtils.AddExceptionToEventLog(ex, False)
            'Maybe they don't have Outlook/Thunderbird client set up
            Dim errorMessage As String = MLString.ml_string(105, "An error occurred attempting to send your activation request.  Please contact Basler Electric with the following information to request your Activation Key.")
            Dim data As New Text.StringBuilder
            data.AppendLine("I would like to receive an activation key for the BESTCOMSPro product.")
            data.AppendLine(String.Format("Company Name:   {0}", Me.uiCompanyName.Text))
            data.AppendLine(String.Format("Workstation ID:   {0}", _workstationName))

            CustomMessageBoxController.ShowMessage(Me, errorMessage, data.ToString, "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
        End Try

    End Sub

    Private Sub uiClose_Click(sender As Object, e As EventArgs) Handles uiClose.Click
        ' Returns OK whether or not a key was applied; the caller tells the outcome from
        ' SecurityLevel.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiActivate_Click(sender As Object, e As EventArgs) Handles uiActivate.Click
        Dim key As String = Me.uiActivationKey.Text
        ValidateKey(key)
    End Sub

    Private Sub uiCopy_Click(sender As Object, e As EventArgs) Handles uiCopy.Click
        ' ShowActivationRequest always fills this box, so the text copied is never empty.
        Clipboard.SetText(uiActivationRequest.Text)
    End Sub

    Private Sub ValidateKey(key As String)
        ' The key is trimmed here so stray spaces from pasting do not break parsing.
        Dim parms As ActivationParms = ActivationUtils.ParseKey(key.Trim, _desKey, _desIV)
        Dim errorMessage As String = String.Empty

        If parms.Valid Then

            ' Date.Now.Date drops the time and the test is strict, so a key expiring today still
            ' passes, while one that expired yesterday is rejected.
            If parms.ExpirationDate < Date.Now.Date Then
                errorMessage = MLString.ml_string(198, "This key has expired.  Please request a new key from Basler Electric.")
            ElseIf (parms.KeyType = ActivationKeyType.Workstation AndAlso
                    parms.WorkstationID.ToUpper.Trim = My.Computer.Name.ToUpper.Trim) OrElse
                    parms.KeyType = ActivationKeyType.SiteLicense Then
                ' Reached for any site license, or for a workstation key whose WorkstationID
                ' matches this computer's name ignoring case and outer spaces, so " ws01 " matches
                ' WS01.
                Me.uiCompanyName.Text = parms.CompanyName
                Me.lblActivateStatus.Visible = True
                _securityLevel = CInt(parms.SecurityLevel)
                ' SaveKey parses the key again and chooses where to store it, so a successful
                ' activation both updates the form and persists the key.
                SaveKey(key)
            Else
                ' Covers every other key type and any workstation key issued for a different
                ' machine.
                errorMessage = String.Format(MLString.ml_string(109, "This key ({0}) is not valid for this operation."), parms.KeyType)
            End If
        Else
            errorMessage = parms.ErrorText
        End If

        ' Success sets no message and shows only the status label, so the message box appears on
        ' failure only.
        If Not String.IsNullOrEmpty(errorMessage) Then
            Basler.BESTCOMSPro.Utilities.CustomMessageBoxController.ShowMessage(Me, errorMessage, "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
        End If
    End Sub

    Private Sub SaveKey(key As String)

        ' If this parse is invalid, nothing is stored, not even the company name; a valid key of
        ' another type stores only the company name.
        Dim parms As ActivationParms = ActivationUtils.ParseKey(key, _desKey, _desIV)

        If parms.Valid Then
            If parms.KeyType = ActivationKeyType.SiteLicense Then
                SaveSiteLicenseKey(key, parms)
            ElseIf parms.KeyType = ActivationKeyType.Workstation Then
                SaveWorkstationLicenseKey(key, parms)
            End If
            'Save the company name
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.CompanyName, parms.CompanyName)
        End If

    End Sub

    Private Sub SaveSiteLicenseKey(key As String, parms As ActivationParms)
        ' Stored site licenses are matched by company name ignoring case and outer spaces, so each
        ' company keeps a single record that is overwritten.
        Dim companyName As String = parms.CompanyName.ToUpper.Trim
        Using db As New ActivationDatabase
            'There should already be one record so find it and update it
            Dim id As String = String.Empty
            Using r As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand("ActivationKeys"))
                While r.Read
                    ' Every stored key is parsed with the same key and IV, and rows that fail to
                    ' parse or are of another type are skipped.
                    Dim theParms As ActivationParms = ActivationUtils.ParseKey(r("ActivationKey").ToString, _desKey, _desIV)
                    If theParms.Valid AndAlso
                        theParms.KeyType = ActivationKeyType.SiteLicense AndAlso
                        theParms.CompanyName.ToUpper.Trim = companyName Then
                        'Find a match and get it's ID
                        id = r("ID").ToString
                        ' Only the first matching row is updated; any later duplicates are left as
                        ' they are.
                        Exit While
                    End If
                End While
                Dim sb As New Text.StringBuilder
                ' No matching record was found, so the key is added as a new entry instead of
                ' replacing one.
                If String.IsNullOrEmpty(id) Then
                    'I may not have properly saved it
                    db.SaveKey(key)
                Else
                    ' Doubling each single quote lets the key sit inside the quoted SQL text
                    ' literal; the ID is taken from the row just read.
                    sb.AppendLine(String.Format("Update ActivationKeys set ActivationKey = '{0}'", key.Replace("'", "''")))
                    sb.AppendLine(String.Format("where ID = {0}", id))
                    db.ExecuteQuery(sb.ToString)
                End If
            End Using
        End Using

    End Sub

    Private Sub SaveWorkstationLicenseKey(key As String, parms As ActivationParms)
        ' Workstation keys are matched by their WorkstationID the same way, so a new key for this
        ' machine replaces its earlier one rather than adding another row.
        Dim workstationID As String = parms.WorkstationID.ToUpper.Trim
        Using db As New ActivationDatabase
            'Check if this is a change form the existing one
            Dim id As String = String.Empty
            Using r As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand("ActivationKeys"))
                While r.Read
                    ' Rows that do not parse or are not workstation keys cannot match, so a site
                    ' license is never overwritten here.
                    Dim theParms As ActivationParms = ActivationUtils.ParseKey(r("ActivationKey").ToString, _desKey, _desIV)
                    If theParms.Valid AndAlso
                        theParms.KeyType = ActivationKeyType.Workstation AndAlso
                        theParms.WorkstationID.ToUpper.Trim = workstationID Then
                        'Find a match and get it's ID
                        id = r("ID").ToString
                        Exit While
                    End If
                End While
                Dim sb As New Text.StringBuilder
                If String.IsNullOrEmpty(id) Then
                    'I may not have properly saved it
                    db.SaveKey(key)
                Else
                    sb.AppendLine(String.Format("Update ActivationKeys set ActivationKey = '{0}'", key.Replace("'", "''")))
                    sb.AppendLine(String.Format("where ID = {0}", id))
                    db.ExecuteQuery(sb.ToString)
                End If
            End Using
        End Using
    End Sub

    Private Sub uiCompanyName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCompanyName.TextChanged
        ' Any edit enables Email and Copy, even clearing the box, and the request text is rebuilt
        ' to match.
        Me.uiEmail.Enabled = True
        Me.uiCopy.Enabled = True
        ShowActivationRequest()
    End Sub

    Private Sub uiActivationKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiActivationKey.TextChanged
        ' Any change enables Activate; the key text itself is checked only when Activate is
        ' pressed.
        Me.uiActivate.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the same lines as the email body and the fallback message, without the %0A escapes,
    ''' for manual copying.
    ''' </summary>
    Private Sub ShowActivationRequest()
        Dim emailContents As New StringBuilder
        emailContents.AppendLine("I would like to receive an activation key for the BESTCOMSPro product.")
        emailContents.AppendLine(String.Format("Company Name:   {0}", Me.uiCompanyName.Text))
        emailContents.AppendLine(String.Format("Workstation ID:   {0}", _workstationName))

        Me.uiActivationRequest.Text = emailContents.ToString
    End Sub
End Class
