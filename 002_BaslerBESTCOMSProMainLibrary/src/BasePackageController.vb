' Opens a device package (a gzip-compressed tar archive), extracts it to a temporary folder, reads
' its metadata.xml manifest into one metadata record and a list of file entries, shows the entries
' in a checked list with a details tree, and uploads the checked firmware entries to the device.
' Control comes from view events: OpenPackage picks a file, deletes the previous extraction,
' extracts, parses the manifest through ParseManifestFile, ParseMetadataXmlData, ParseFileXmlData
' and AddFileAttributes, compares the product with FMArgs, and then fills the list. UploadFiles
' maps checked list text back to file entries by their Text, asks InitUpload, sends each entry
' through HandlePackageUpload and UploadFirmware, and calls FinalizeUpload in a Finally block.
' Initialize must run before ShowView or any event because it creates the view. The list of
' extracted paths is shared by extraction, manifest lookup and the cleanup that runs on the next
' open and on Dispose.
Imports System.IO
Imports System.Xml
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports ICSharpCode.SharpZipLib.GZip
Imports ICSharpCode.SharpZipLib.Tar

''' <summary>
''' Derived classes pass the upload arguments and mode to the constructor and override the
''' Overridable hooks; the Handles clauses bind the hooks to the view events through the WithEvents
''' field.
''' </summary>
Public MustInherit Class BasePackageController
    Implements IDisposable

#Region "   Member Variables"

    ''' <summary>
    ''' Used only to build the open dialog's filter.
    ''' </summary>
    Private Const PACKAGE_FILE_EXT As String = ".bef"
    ''' <summary>
    ''' Extraction goes to this subfolder of a folder named after the application inside the user
    ''' temp path, for example Temp\MyApp\DevicePackage.
    ''' </summary>
    Private Const TEMP_PACKAGE_SUBDIR As String = "DevicePackage"
    ''' <summary>
    ''' A package counts as valid only if an extracted entry has this file name; only the file name
    ''' is compared, so the manifest may sit in any folder inside the archive.
    ''' </summary>
    Private Const MANIFEST_FILENAME As String = "metadata.xml"
    Private Const _FILE_DETAILS_COL1_SUFFIX As String = ":"
    ''' <summary>
    ''' Appended to each details tree label, so the label "Name" with value "fw.bin" becomes the
    ''' node text "Name: fw.bin".
    ''' </summary>
    Private Const _FILE_DETAILS_NAME_SUFFIX As String = ":"
    Private ReadOnly _pkgFileName As String = String.Empty
    ''' <summary>
    ''' Entries in manifest order, cleared and refilled on each open; list items and details are
    ''' matched back to these entries by their Text.
    ''' </summary>
    Private ReadOnly _packageFiles As New List(Of PackageFile)
    ''' <summary>
    ''' Replaced as a whole by ParseMetadataXmlData; OpenPackage compares its Product with
    ''' FMArgs.ProductName.
    ''' </summary>
    Private _metaData As PackageMetadata
    ''' <summary>An array of package files used when uploading a style upgrade</summary>
    Private ReadOnly _upgradePackageFiles As New List(Of UpgradePackageFile)
    ''' <summary>
    ''' Created by Initialize; because it is WithEvents, assigning a new view rebinds every Handles
    ''' clause in this class to that view.
    ''' </summary>
    Private WithEvents _view As DevicePackageView
    ''' <summary>
    ''' Fixed at construction; the constructor refuses StyleUpgrade.
    ''' </summary>
    Private ReadOnly _packageMode As PackageModes
    ''' <summary>
    ''' ExtractPackageToTempDirectory stores the DevicePackage subfolder here, while
    ''' DeleteExtractedPackageFiles overwrites it with the application-level folder above it.
    ''' </summary>
    Private _tempPath As String = String.Empty
    ''' <summary>
    ''' Full paths of every extracted file; Nothing until the first extraction, which
    ''' DeleteExtractedPackageFiles treats as nothing to delete.
    ''' </summary>
    Private _tempFiles As List(Of String)
    ''' <summary>
    ''' Names the temp folder used for extraction, so two controllers with the same name share one
    ''' folder.
    ''' </summary>
    Private _appName As String = String.Empty
    Private _allowItemCheckChanged As Boolean = True
    Private _lastFileUploadedSuccessfully As Boolean
    ''' <summary>
    ''' Start folder for the open dialog; an empty string lets the dialog choose.
    ''' </summary>
    Private _initialDirectory As String

#End Region

#Region "   Public Structures"

    ''' <summary>
    ''' The manifest's type element is turned into these values by name with Enum.Parse, so the
    ''' element text must match a member name exactly, including case.
    ''' </summary>
    Public Enum PackageFileTypes
        Unknown
        Metadata
        Firmware
        Language
        FirmwareCombined
        StyleUpgrade
    End Enum

    Public Enum LanguageUploadMethods
        Normal
        UploadAsCustom
    End Enum

    ''' <summary>
    ''' Firmware is 0 and StyleUpgrade 1 by position; Default shares Firmware's value, so
    ''' comparisons against Firmware also match Default.
    ''' </summary>
    Public Enum PackageModes
        Firmware
        StyleUpgrade
        ' DECS-2100 (016): the package controller's default mode.
        [Default] = Firmware
        ' ECS-2100 (017): the package controller's default mode, a package that applies a settings file.
        ApplySettingsFile = 2
    End Enum

    ''' <summary>
    ''' One file element of the manifest. Being a structure, each For Each variable, property read
    ''' and ArrayList item is a copy, which is why parsing passes it ByRef.
    ''' </summary>
    Public Structure PackageFile
        Public Name As String
        Public Text As String
        ''' <summary>
        ''' InitPackageFile sets -1, which stays when the manifest gives no numeric text_id.
        ''' </summary>
        Public TextID As Integer
        ''' <summary>
        ''' The extracted file's full path, built from the manifest's folder and Name; empty when
        ''' Name is empty.
        ''' </summary>
        Public NameAndPath As String
        Public FileType As PackageFileTypes
        Public ID As String
        Public Version As VersionUtils.BaslerVersion
        Public BuildDate As String
        Public PartNumber As String
        Public BootVersion As VersionUtils.BaslerVersion
        Public Comments As String
        Public Language As String
        Public FirmwareType As IApplication.ProductTypes
        Public HasSubFiles As Boolean
        ''' <summary>
        ''' Holds nested file elements as boxed PackageFile values, read back with CType in
        ''' AddDetailTreeNodesFromSubFiles.
        ''' </summary>
        Public SubFiles As ArrayList
        Public IsMaster As Boolean
    End Structure

    ''' <summary>
    ''' Filled from the manifest's metadata element and passed with each file to the firmware upload
    ''' arguments.
    ''' </summary>
    Public Structure PackageMetadata
        ''' <summary>Intended device to install package</summary>
        Public Product As String
        Public Contents As String
        ''' <summary>Specific version of package</summary>
        Public Version As VersionUtils.BaslerVersion 'formatted w/ CustomerChangeNumber for $DBC.EXE program
        ''' <summary>Build date for package</summary>
        Public BuildDate As String
        ''' <summary>Part number of package</summary>
        Public PartNumber As String
        Public Comments As String
        ''' <summary>Package content's category (Firmware package, for example)</summary>
        Public PackageType As String
    End Structure

    ''' <summary>
    ''' Shape of the entries read by the style-upgrade branch of UpdateFileListFromPackageFiles.
    ''' </summary>
    Public Structure UpgradePackageFile
        Public Name As String
        Public Text As String
        Public TextID As Integer
        Public NameAndPath As String
        Public FileType As PackageFileTypes
        Public ID As String
        Public NewStyleNumber As String
        Public Version As VersionUtils.BaslerVersion 'formatted w/ CustomerChangeNumber for $DBC.EXE program
        Public BuildDate As String
        Public PartNumber As String
        Public Comments As String
        Public SerialNumbers As List(Of String)
    End Structure

    Public Enum KeyTypes
        UploadFile
        PreUploadVersion
        PostUploadStatus
        PostUploadReboot
    End Enum

#End Region

#Region "   Constructors"

    ''' <summary>
    ''' FMArgs is stored before the mode check, so the exception for StyleUpgrade is raised after
    ''' that assignment and no controller object is returned in that mode.
    ''' </summary>
    Protected Sub New(ByVal fmArgs As IFirmwareManagerEventArgs, ByVal mode As BasePackageController.PackageModes)
        Me.FMArgs = fmArgs
        Me._packageMode = mode
        If _packageMode = PackageModes.StyleUpgrade Then
            Throw New NotImplementedException(MLString.ml_string(201, "Device Style Upgrade is not supported."))
        End If
    End Sub

#End Region


#Region "   Properties"

    Private _FMArgs As IFirmwareManagerEventArgs
    ''' <summary>
    ''' Cleared and loaded with the metadata and a single file before each firmware upload; also
    ''' supplies ProductName and the multiple-selection setting.
    ''' </summary>
    Protected Property FMArgs() As IFirmwareManagerEventArgs
        Get
            Return _FMArgs
        End Get
        Set(value As IFirmwareManagerEventArgs)
            _FMArgs = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until Initialize has run.
    ''' </summary>
    Protected ReadOnly Property View() As DevicePackageView
        Get
            Return _view
        End Get
    End Property

    ''' <summary>
    ''' Returns a copy of the structure, so changing fields on the result does not change the stored
    ''' metadata.
    ''' </summary>
    Protected ReadOnly Property MetaData() As PackageMetadata
        Get
            Return _metaData
        End Get
    End Property

    Protected ReadOnly Property PackageFileName() As String
        Get
            Return _pkgFileName
        End Get
    End Property

    ''' <summary>
    ''' Returns the list itself, so derived classes see and can change the entries used for matching
    ''' and upload.
    ''' </summary>
    Protected ReadOnly Property PackageFiles() As List(Of PackageFile)
        Get
            Return _packageFiles
        End Get
    End Property

    Protected ReadOnly Property UpgradePackageFiles() As List(Of UpgradePackageFile)
        Get
            Return _upgradePackageFiles
        End Get
    End Property

#End Region


#Region "   Public Methods"

    ''' <summary>
    ''' Enum.Parse also accepts a numeric string such as "2", which gives Firmware; an unknown or
    ''' empty name throws ArgumentException, which reaches the Catch in AddPackageFiles during
    ''' manifest parsing and fails the open.
    ''' </summary>
    Public Shared Function GetPackageFileType(ByVal enumName As String) As PackageFileTypes
        Return CType([Enum].Parse(GetType(PackageFileTypes), enumName), PackageFileTypes)
    End Function

    ''' <summary>
    ''' Display text for the details tree and the status lines; Unknown and any undefined value both
    ''' give "Unknown".
    ''' </summary>
    Public Shared Function GetPackageFileTypeString(ByVal fileType As PackageFileTypes) As String
        Select Case fileType
            Case PackageFileTypes.Firmware
                Return "Firmware"
            Case PackageFileTypes.FirmwareCombined
                Return "Firmware (Combined)"
            Case PackageFileTypes.Language
                Return "Language"
            Case PackageFileTypes.Metadata
                Return "Metadata"
            Case PackageFileTypes.StyleUpgrade
                Return "Style Upgrade"
            Case Else
                Return "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' The "*EMPTY*" marker tells an omitted title apart from a caller who passes an empty string,
    ''' which is kept as given.
    ''' </summary>
    Public Overridable Sub Initialize(ByVal appName As String, Optional ByVal viewTitle As String = "*EMPTY*", Optional ByVal initialDirectory As String = "")
        Me._appName = appName
        Me._initialDirectory = initialDirectory
        If viewTitle = "*EMPTY*" Then
            If Me._packageMode = PackageModes.StyleUpgrade Then
                viewTitle = MLString.ml_string(54, "Basler Electric Device Style Upgrade")
            Else
                viewTitle = MLString.ml_string(55, "Basler Electric Device Package Uploader")
            End If
        End If
        ' Each call makes a new view; the WithEvents field moves all event handlers to it.
        Me._view = New DevicePackageView(Me._packageMode) With {.Text = viewTitle}
    End Sub

    ''' <summary>
    ''' Modal, so it returns only when the view is closed.
    ''' </summary>
    Public Overridable Sub ShowView()
        _view.ShowDialog()
    End Sub

#End Region

#Region "   Protected Methods - Overridable"

    ''' <summary>Called after actual package file upload (if enabled)</summary>
    ''' <returns>True if OK, false to stop upload</returns>
    ''' <remarks>Override to add actions upon completion</remarks>
    Protected Overridable Function FinalizeUpload(ByVal status As IStatusView.StatusMessages) As Boolean
        ' UploadFiles calls this in its Finally block with the status of the last file handled,
        ' also after a cancel or an exception, and ignores the returned value.
        Return True
    End Function

    ''' <summary>Initialize file list; Called upon each Package Open</summary>
    ''' <remarks>Override to redefine file list initialization</remarks>
    Protected Overridable Sub InitFileList(ByVal lstBox As CheckedListBox) Handles _view.InitFileList
        ' With MultiColumn the items are laid out in columns whose width
        ' UpdateFileListFromPackageFiles sets to 250.
        With lstBox
            .BeginUpdate()
            .Items.Clear()
            .SelectionMode = SelectionMode.One
            .MultiColumn = True
            .EndUpdate()
        End With
    End Sub

    ''' <summary>Initialize progress/status list; Called upon each Package Open</summary>
    ''' <remarks>Override to redefine status/progress list initialization</remarks>
    Protected Overridable Sub InitStatusList(ByVal lstBox As ListBox) Handles _view.InitStatusList
        With lstBox
            .BeginUpdate()
            .Items.Clear()
            .SelectionMode = SelectionMode.One
            .MultiColumn = False
            .EndUpdate()
        End With
    End Sub

    ''' <summary>Called prior to any uploads taking place. Passes list of mandatory files and an optional files</summary>
    ''' <returns>True if OK, false to stop upload</returns>
    ''' <remarks>Override to add/conf custom actions</remarks>
    Protected Overridable Function InitUpload(ByVal packages As List(Of PackageFile)) As Boolean
        ' Returning False makes UploadFiles show "Upload Canceled", finalize with UserCanceled and
        ' leave the upload and open buttons enabled.
        Return True
    End Function

    ''' <remarks>Override to add custom handling. Call from frmMain_ItemCheck()</remarks>
    Protected Overridable Sub ItemCheckChanged(ByVal lstBox As CheckedListBox, ByVal e As ItemCheckEventArgs) Handles _view.ItemCheckChanged

    End Sub

    ''' <remarks>Override to add custom handling. Call from _view.uiMoveUpBtn_Click</remarks>
    Protected Overridable Sub MoveSelectedItemUp(ByVal lstBox As CheckedListBox) Handles _view.MoveSelectedItemUp
        ' Moves the selected item one row up. The loop over the package files only decides whether
        ' a move happens: it happens only when some entry's Text equals the selected text. Example
        ' with A, B, C and C selected at index 2: removal leaves A, B, insertion at 1 gives A, C,
        ' B, and index 1 is reselected. With A at index 0 it is reinserted at 0, so nothing
        ' changes.
        Try
            If lstBox.SelectedItems.Count > 0 Then
                ' The cast relies on list items being strings, as UpdateFileListFromPackageFiles
                ' adds them.
                Dim selectedFileText As String = CType(lstBox.SelectedItem, String)
                Dim selectedIdx As Integer = lstBox.SelectedIndex
                ' Saved because removing and inserting an item drops its check mark.
                Dim checkedBefore As Boolean = lstBox.GetItemChecked(selectedIdx)
                Dim newIdx As Integer = selectedIdx
                For Each f As PackageFile In _packageFiles
                    If f.Text = selectedFileText Then
                        'Item will be removed then inserted.
                        'A slot will always be vacated the first iteration.
                        'If selectedIdx is 0 insert after selectedIdx. Otherwise insert before it.
                        lstBox.Items.RemoveAt(selectedIdx)
                        If selectedIdx > 0 Then
                            newIdx = selectedIdx - 1
                        Else
                            newIdx = 0
                        End If
                        lstBox.Items.Insert(newIdx, selectedFileText)
                        Exit For
                    End If
                Next
                ' Reselects and rechecks even when no entry matched, leaving the item where it
                ' was.
                lstBox.SelectedIndex = newIdx
                lstBox.SetItemChecked(newIdx, checkedBefore)
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <remarks>Override to add custom handling. Call from _view.uiMoveDownBtn_Click</remarks>
    Protected Overridable Sub MoveSelectedItemDown(ByVal lstBox As CheckedListBox) Handles _view.MoveSelectedItemDown
        ' Moves the selected item one row down. Example with A, B, C and A selected: lastIdx is 2,
        ' removal leaves B, C, insertion at 1 gives B, A, C. With C selected at index 2 the item
        ' is reinserted at 2, so nothing changes.
        Try
            If lstBox.SelectedItems.Count > 0 Then
                Dim selectedFileText As String = CType(lstBox.SelectedItem, String)
                Dim selectedIdx As Integer = lstBox.SelectedIndex
                Dim checkedBefore As Boolean = lstBox.GetItemChecked(selectedIdx)
                Dim newIdx As Integer = selectedIdx
                For Each f As PackageFile In _packageFiles
                    ' Taken before RemoveAt, so it is the last index of the full list, which is
                    ' still a valid insert position after removal.
                    Dim lastIdx As Integer = lstBox.Items.Count - 1
                    If f.Text = selectedFileText Then
                        'Item will be removed then inserted.
                        'A slot will always be vacated the first iteration
                        'If selectedIdx = last index then insert at selectedIdx else insert after it.
                        lstBox.Items.RemoveAt(selectedIdx)
                        If selectedIdx < lastIdx Then
                            newIdx = selectedIdx + 1
                        Else
                            newIdx = lastIdx
                        End If
                        lstBox.Items.Insert(newIdx, selectedFileText)
                        Exit For
                    End If
                Next
                lstBox.SelectedIndex = newIdx
                lstBox.SetItemChecked(newIdx, checkedBefore)
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <remarks>Override to add custom handling. Call from frmMain.OpenPackageToolStripButton_Click() main form</remarks>
    Protected Overridable Sub OpenPackage() Handles _view.OpenPackage

        ' A cancelled dialog returns an empty path and the dialog allows names not on disk; both
        ' fail File.Exists and the method returns without touching the view.
        Dim pkgPath As String = GetPackageNameAndPath()
        If Not File.Exists(pkgPath) Then
            Exit Sub
        End If
        _view.Cursor = Cursors.WaitCursor
        _view.uiFileName.Text = pkgPath
        ' The old list, details and upload button are cleared before the slow extraction so a
        ' failed open cannot leave the previous package uploadable; Refresh repaints before work
        ' starts.
        _view.uiPackageFiles.Items.Clear()
        _view.uiFileDetails.Nodes.Clear()
        _view.uiUploadButton.Enabled = False
        _view.Refresh()
        ' Removes the previous package's files first; its result is ignored.
        Call DeleteExtractedPackageFiles()
        If Me.ExtractPackageToTempDirectory(pkgPath) Then
            If AddPackageFiles() Then
                ' Ordinal, case-sensitive comparison. On a mismatch the list stays empty and
                ' upload stays disabled; msg keeps untranslated text for the log while message is
                ' the localized text shown to the user.
                If _metaData.Product <> Me.FMArgs.ProductName Then
                    Dim msg As String = String.Format("The '{0}' package is not compatible with the '{1}' plug-in.", _metaData.Product, Me.FMArgs.ProductName)
                    Dim message As String = String.Format(MLString.ml_string(56, "The '{0}' package is not compatible with the '{1}' plug-in."), _metaData.Product, Me.FMArgs.ProductName)
                    Dim caption As String = String.Format(MLString.ml_string(57, "Package Not Compatible With '{0}'"), Me.FMArgs.ProductName)
                    CustomMessageBoxController.ShowMessage(_view, message, "", caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
                    log.Warn(msg)
                Else
                    UpdateFileListFromPackageFiles(_view.uiPackageFiles)
                    _view.uiUploadButton.Enabled = True
                End If
            Else
                ' A missing or unreadable manifest is only logged; the list stays empty and upload
                ' stays disabled with no message to the user.
                log.Error("OpenPackage: ERROR - Adding Package Files!")
            End If
        Else
            CustomMessageBoxController.ShowMessage(_view,
                                                   MLString.ml_string(58, "Failed to extract files from device package!"),
                                                   "",
                                                   MLString.ml_string(59, "Device Package Open Failed!"),
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Exclamation,
                                                   False,
                                                   True)
            _view.uiUploadButton.Enabled = False
            _view.uiPackageFiles.Items.Clear()
        End If
        _view.Cursor = Cursors.Default
    End Sub

    Protected Overridable Function PreFirmwareUploadValidation() As Boolean
        ' Starts False, so only an explicit Yes lets the upload go on.
        Dim processFileUploads As Boolean = False

        Dim message As String = MLString.ml_string(64, "Are you sure you want to proceed with the device upload?")
        If CustomMessageBoxController.ShowMessage(_view, message, "", MLString.ml_string(65, "Proceed With Device Upload?"), MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, False, True) = System.Windows.Forms.DialogResult.Yes Then
            processFileUploads = True
        End If

        Return processFileUploads
    End Function

    ''' <remarks>Override to add custom handling. Call from _view.uiSelectedItem_SelectedItemChanged.</remarks>
    Protected Overridable Sub SelectedItemChanged(ByVal lstBox As CheckedListBox, ByVal detailsCtl As TreeView) Handles _view.SelectedItemChanged
        ' Only Firmware mode, and Default which has the same value, does anything; other modes
        ' leave the list and details untouched.
        Try
            Select Case _packageMode
                Case PackageModes.Firmware
                    ' When several items are checked and multiple firmware selection is off, every
                    ' other checked Firmware or FirmwareCombined item is unchecked so the selected
                    ' one wins; language items keep their check. Example: fw1 and lang checked,
                    ' then fw2 checked and selected, leaves fw2 and lang checked.
                    If lstBox.CheckedItems.Count > 1 AndAlso Not FMArgs.AllowMultipleFirmwareFileSelection Then
                        For i As Integer = 0 To lstBox.Items.Count - 1
                            ' Compares item objects by reference, so the selected item itself is
                            ' spared.
                            If lstBox.Items(i) IsNot lstBox.SelectedItem Then
                                If lstBox.GetItemCheckState(i) = CheckState.Checked Then
                                    Dim itemText As String = CStr(lstBox.Items(i))
                                    If IsFirmwarePackage(itemText) Then
                                        lstBox.SetItemChecked(i, False)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' The details tree is rebuilt for the first entry whose Text matches, with sub
                    ' files nested below it; BeginUpdate and EndUpdate stop redraws while it
                    ' changes.
                    If lstBox.SelectedItems.Count > 0 Then
                        Dim selectedItemText As String = CType(lstBox.SelectedItem, String)
                        For Each f As PackageFile In _packageFiles
                            If f.Text = selectedItemText Then
                                detailsCtl.BeginUpdate()
                                detailsCtl.Nodes.Clear()

                                Dim grand As TreeNode = GetPackageDetailsTreeNode(f)
                                AddDetailTreeNodesFromSubFiles(f, grand)
                                detailsCtl.Nodes.Add(grand)
                                detailsCtl.ExpandAll()
                                detailsCtl.EndUpdate()
                                Exit For
                            End If
                        Next
                    End If
            End Select
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <remarks>Override to add custom handling. Call from View.uiUploadButton.Click</remarks>
    Protected Overridable Sub UploadFiles(ByVal fileListBox As CheckedListBox, ByVal statusListBox As ListBox) Handles _view.UploadFiles
        Dim fileType As String = String.Empty
        Dim statusMessage As String = String.Empty
        Dim result As Boolean = True

        ' Nothing checked gives a prompt and a return before the status list is cleared.
        If fileListBox.CheckedItems.Count <= 0 Then
            Dim Message As String
            Dim Caption As String
            If _packageMode = PackageModes.StyleUpgrade Then
                Message = MLString.ml_string(60, "You must select a upgrade pacakge before proceeding.")
                Caption = MLString.ml_string(61, "Select a Upgrade Package")
            Else
                Message = MLString.ml_string(62, "You must select a file to upload before proceeding.")
                Caption = MLString.ml_string(63, "Select a File")
            End If
            CustomMessageBoxController.ShowMessage(_view, Message, "", Caption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)
            Exit Sub
        End If

        ' Resets the red colors a previous failed run may have left.
        statusListBox.BackColor = System.Drawing.SystemColors.Window
        statusListBox.ForeColor = System.Drawing.SystemColors.WindowText
        statusListBox.Items.Clear()

        ' Only Firmware mode, and Default, uploads; in other modes result stays True and the
        ' method ends with no change.
        If _packageMode = PackageModes.Firmware Then

            If Not PreFirmwareUploadValidation() Then
                Exit Sub
            End If

            ' Passed ByRef through each upload, so after the loop it holds the last file's status
            ' for FinalizeUpload.
            Dim finalizeStatus As IStatusView.StatusMessages = 0
            Try
                ' First pass builds the list given to InitUpload: for each checked item in list
                ' order, which the move buttons can change, every entry with equal Text is added.
                Dim files As New List(Of PackageFile)
                For f As Integer = 0 To fileListBox.CheckedItems.Count - 1
                    If _packageFiles IsNot Nothing AndAlso _packageFiles.Count > 0 Then
                        For Each pf As PackageFile In _packageFiles
                            If pf.Text = CStr(fileListBox.CheckedItems(f)) Then
                                files.Add(pf)
                            End If
                        Next
                    End If
                Next
                ' Exit Sub inside the Try still runs the Finally block, so FinalizeUpload gets
                ' UserCanceled.
                If Not InitUpload(files) Then
                    result = False
                    statusListBox.Items.Add(MLString.ml_string(66, "Upload Canceled"))
                    finalizeStatus = IStatusView.StatusMessages.UserCanceled
                    Exit Sub
                End If
                ' Second pass uploads in the same order, resetting the status per file so each
                ' status line shows only that file's outcome.
                For f As Integer = 0 To fileListBox.CheckedItems.Count - 1
                    If _packageFiles IsNot Nothing AndAlso _packageFiles.Count > 0 Then
                        For Each pf As PackageFile In _packageFiles
                            If pf.Text = CStr(fileListBox.CheckedItems(f)) Then
                                finalizeStatus = 0
                                fileType = GetPackageFileTypeString(pf.FileType)
                                ' HandlePackageUpload returns False for any type other than
                                ' Firmware, so such a checked entry ends the loop and turns the
                                ' list red.
                                result = HandlePackageUpload(pf, finalizeStatus, fileType)
                                statusMessage = StatusUtils.GetStatusMessageString(finalizeStatus)
                                Dim txt As String = String.Format("{0} {1}", fileType, statusMessage)
                                statusListBox.Items.Add(txt)
                                log.Verbose(txt)
                                ' Exit Try leaves both loops at once and goes straight to Finally.
                                If Not result Then
                                    Exit Try
                                End If
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                log.Error(ex)
                ' Reports the last file type and status reached, followed by the failure text.
                statusListBox.Items.Add(String.Format("{0} {1}", fileType, statusMessage & " (" & StatusUtils.GetStatusMessageString(IStatusView.StatusMessages.OperationFailed) & ")"))
                result = False
            Finally
                ' After any run that was not cancelled, upload and open are disabled, so this view
                ' cannot repeat the run or open another package.
                FinalizeUpload(finalizeStatus)
                If finalizeStatus <> IStatusView.StatusMessages.UserCanceled Then
                    _view.uiUploadButton.Enabled = False
                    _view.uiOpenPackage.Enabled = False
                End If
            End Try
        End If

        ' Red background and white text mark a failed run, including one ended by an exception.
        If Not result Then
            statusListBox.BackColor = System.Drawing.Color.Red
            statusListBox.ForeColor = System.Drawing.Color.White
        End If

    End Sub

    ''' <summary>
    ''' FMArgs is cleared and given the metadata and only this file, so each upload sends one file.
    ''' If SendFirmware throws, the error is logged, the result stays False and the status keeps the
    ''' caller's value; the manager is disposed by Using in every case.
    ''' </summary>
    Protected Overridable Function UploadFirmware(ByVal file As PackageFile, ByRef status As IStatusView.StatusMessages) As Boolean
        Dim result As Boolean = False
        FMArgs.Clear()
        FMArgs.AddPackageFile(MetaData, file)
        Using firmwareMgr As New FirmwareManager(FMArgs)
            Try
                result = firmwareMgr.SendFirmware(_view)
                status = firmwareMgr.Status
            Catch ex As Exception
                log.Error(ex)
            End Try
        End Using
        Return result
    End Function

#End Region


#Region "   Protected Methods"

    ''' <summary>
    ''' Does nothing before Initialize has created the view.
    ''' </summary>
    Protected Sub AddStatusMessage(ByVal message As String)
        If _view IsNot Nothing Then
            _view.AddStatusMessage(message)
        End If
    End Sub

    ''' <summary>
    ''' Adds one node per sub file under parentNode and recurses, so the tree depth follows the
    ''' nesting of file elements in the manifest.
    ''' </summary>
    Protected Sub AddDetailTreeNodesFromSubFiles(ByVal package As PackageFile, ByVal parentNode As TreeNode)
        If package.SubFiles IsNot Nothing Then
            For i As Integer = 0 To package.SubFiles.Count - 1
                ' Unboxes a copy of the stored sub file.
                Dim subFile As PackageFile = CType(package.SubFiles.Item(i), PackageFile)
                Dim node As TreeNode = GetPackageDetailsTreeNode(subFile)
                parentNode.Nodes.Add(node)
                AddDetailTreeNodesFromSubFiles(subFile, node)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds a node whose Text is the entry's Text with one child per field. Passing parentNode
    ''' fills that node instead of a new one, overwriting its Text and adding children to it. Empty
    ''' fields are left out except Type; VB string comparison treats Nothing as empty, so missing
    ''' values are skipped too. Example: Name "app.hex", Firmware, version 1.2.3 gives "Name:
    ''' app.hex", "Type: Firmware", "Version: 1.2.3".
    ''' </summary>
    Protected Function GetPackageDetailsTreeNode(ByVal package As PackageFile, Optional ByVal parentNode As TreeNode = Nothing) As TreeNode
        Dim node As TreeNode
        If parentNode Is Nothing Then
            node = New TreeNode
        Else
            node = parentNode
        End If
        With node
            .Text = package.Text
            Dim label As String = String.Format("{0}{1}", "Name", _FILE_DETAILS_NAME_SUFFIX)
            Dim value As String = package.Name
            If value <> String.Empty Then .Nodes.Add(String.Format("{0} {1}", label, value))
            label = String.Format("{0}{1}", "Type", _FILE_DETAILS_NAME_SUFFIX)
            value = BasePackageController.GetPackageFileTypeString(package.FileType)
            .Nodes.Add(String.Format("{0} {1}", label, value))
            Select Case package.FileType
                Case PackageFileTypes.Language
                    label = String.Format("{0}{1}", BasePackageController.GetPackageFileTypeString(PackageFileTypes.Language), _FILE_DETAILS_NAME_SUFFIX)
                    value = package.Language
                    If value <> String.Empty Then .Nodes.Add(String.Format("{0} {1}", label, value))
            End Select
            label = String.Format("{0}{1}", "Version", _FILE_DETAILS_NAME_SUFFIX)
            If package.Version IsNot Nothing Then
                ' Test mode shows the version including its change number.
                If _inTestMode Then
                    value = package.Version.ToStringWithCC 'inserts Change_Number into version string
                Else
                    value = package.Version.ToString  'excludes Change_Number from version string
                End If
            Else
                value = String.Empty
            End If
            If value <> String.Empty Then .Nodes.Add(String.Format("{0} {1}", label, value))
            label = String.Format("{0}{1}", "Build Date", _FILE_DETAILS_NAME_SUFFIX)
            value = package.BuildDate
            If value <> String.Empty Then .Nodes.Add(String.Format("{0} {1}", label, value))
            label = String.Format("{0}{1}", "Part Number", _FILE_DETAILS_NAME_SUFFIX)
            value = package.PartNumber
            If value <> String.Empty Then .Nodes.Add(String.Format("{0} {1}", label, value))
        End With
        Return node
    End Function

    ''' <summary>
    ''' Called by GetPackageNameAndPath with the chosen path after the dialog, whether or not the
    ''' file exists; the base does nothing.
    ''' </summary>
    Protected Overridable Sub UpdatePackageMRUList(ByVal fileName As String)

    End Sub

    ''' <summary>
    ''' Rebuilds the checked list from the parsed entries. Metadata entries are never listed, an
    ''' empty Text falls back to Name, language entries start unchecked and every other entry starts
    ''' checked.
    ''' </summary>
    Protected Overridable Sub UpdateFileListFromPackageFiles(ByVal lstBox As CheckedListBox)
        Try
            _allowItemCheckChanged = False
            With lstBox
                .BeginUpdate()
                .Items.Clear()
                ' Column width in pixels for the multi-column layout set by InitFileList.
                .ColumnWidth = 250
                If _packageMode = PackageModes.StyleUpgrade Then
                    If _upgradePackageFiles IsNot Nothing AndAlso _upgradePackageFiles.Count > 0 Then
                        For Each f As UpgradePackageFile In _upgradePackageFiles
                            If f.FileType <> PackageFileTypes.Metadata Then
                                If f.Text = String.Empty Then
                                    .Items.Add(f.Name)
                                Else
                                    .Items.Add(f.Text)
                                End If
                                Dim i As Integer = .Items.Count - 1
                                .SetItemChecked(i, True)
                            End If
                        Next
                    End If
                Else
                    'Add found package files to File List
                    If _packageFiles IsNot Nothing AndAlso _packageFiles.Count > 0 Then
                        For Each f As PackageFile In _packageFiles
                            Dim langFound As Boolean = False
                            If f.FileType <> PackageFileTypes.Metadata Then
                                If f.Text = String.Empty Then
                                    .Items.Add(f.Name)
                                Else
                                    .Items.Add(f.Text)
                                End If
                                Dim i As Integer = .Items.Count - 1
                                If f.FileType = PackageFileTypes.Language Then
                                    If Not langFound Then
                                        .SetItemChecked(i, False)
                                    End If
                                    langFound = True
                                Else
                                    .SetItemChecked(i, True)
                                End If
                            End If
                        Next
                    End If
                End If
                ' Selects the first entry.
                .SelectedIndex = 0
                .EndUpdate()
            End With
        Catch ex As Exception
            log.Error(ex)
        Finally
            ' Restored in Finally so the flag is reset even when filling the list throws.
            _allowItemCheckChanged = True
        End Try
    End Sub

    ''' <summary>
    ''' Has two roles chosen by fileAlreadyFound. On the first file element it copies the name, text
    ''' and text_id attributes into file and sets the flag; with no attributes it returns False,
    ''' which stops ParseFileXmlData. On later, nested file elements it parses the whole element
    ''' into a new sub file and appends it, returning True even when that parse fails and the sub
    ''' file is dropped.
    ''' </summary>
    Private Function AddFileAttributes(ByVal reader As XmlTextReader, ByVal pathName As String, ByRef file As PackageFile, ByRef fileAlreadyFound As Boolean) As Boolean
        Dim bRet As Boolean = True
        If fileAlreadyFound Then
            ' ReadOuterXml moves the reader past the element's end, which is why ParseFileXmlData
            ' must not call Read again.
            Dim sData As String = reader.ReadOuterXml()
            Using stringReader As New StringReader(sData)
                Dim subFile As New PackageFile()
                file.HasSubFiles = True
                ' Sub files do not go through InitPackageFile, so their TextID stays 0 and their
                ' FirmwareType keeps the enum's zero value.
                subFile.SubFiles = New ArrayList
                subFile.HasSubFiles = False
                If ParseFileXmlData(stringReader, subFile, pathName) Then
                    file.SubFiles.Add(subFile)
                End If
            End Using
            Return True
        Else
            If reader.HasAttributes Then
                ' GetAttribute returns Nothing for a missing attribute, and the empty-string
                ' checks below treat that as empty.
                Dim name As String = reader.GetAttribute("name")
                Dim text As String = reader.GetAttribute("text")
                Dim id As String = reader.GetAttribute("text_id")
                file.Name = name
                file.Text = text
                If file.Name <> String.Empty Then
                    ' For example pathName "C:\Temp\App\DevicePackage\" and name "fw.bin" give
                    ' "C:\Temp\App\DevicePackage\fw.bin".
                    file.NameAndPath = Path.Combine(pathName, file.Name)
                Else
                    file.NameAndPath = String.Empty
                End If
                If file.Text = String.Empty Then
                    file.Text = file.Name
                End If
                ' IsNumeric also passes decimals, which CInt rounds: "12" gives 12 and "3.6" gives
                ' 4. A non-numeric id leaves TextID unchanged.
                If id <> String.Empty AndAlso IsNumeric(id) Then
                    file.TextID = CInt(id)
                End If
                fileAlreadyFound = True
            Else
                'no file attributes: do nothing
                bRet = False
            End If
        End If
        Return bRet
    End Function

    'Copies extracted files to File List on main view
    Private Function AddPackageFiles() As Boolean

        ' Returns False when no manifest was extracted or when parsing returns False or throws;
        ' entries added before a failure remain in the list, but OpenPackage does not show them.
        Dim bRet As Boolean = True
        Dim isValidPackage As Boolean = False

        'Refresh file list
        _packageFiles.Clear()

        'Find manifest in temp directory and populate _packageFiles list from manifest file
        For Each tempFile As String In _tempFiles
            ' The first entry with this file name wins and the search stops there.
            If Path.GetFileName(tempFile) = MANIFEST_FILENAME Then
                isValidPackage = True
                Try
                    bRet = ParseManifestFile(tempFile)
                Catch ex As Exception
                    log.Error(ex)
                    bRet = False
                End Try
                Exit For
            End If
        Next

        'Manifest file not present in temp directory
        If Not isValidPackage Then
            bRet = False
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Deletes each extracted file, then the DevicePackage folder, then the application folder. Any
    ''' exception ends the remaining steps and returns False with nothing logged; Directory.Delete
    ''' without recursion throws when a folder still holds anything. The path list is not cleared,
    ''' so a later call tries the same files again.
    ''' </summary>
    Private Function DeleteExtractedPackageFiles() As Boolean

        Dim result As Boolean = True

        Try
            If _tempFiles Is Nothing Then
                Return True
            End If

            'Delete files that were extracted from the package
            For Each filename As String In _tempFiles
                File.Delete(filename)
                log.VerboseFormat("Delete: Extracted Package File '{0}'", Path.GetFileName(filename))
            Next

            'Delete the temp directory
            Dim tempPath As String = Path.GetTempPath
            ' Sets the field to the application-level folder, unlike the subfolder value set
            ' during extraction.
            _tempPath = Path.Combine(tempPath, _appName)
            Directory.Delete(Path.Combine(_tempPath, TEMP_PACKAGE_SUBDIR))
            Directory.Delete(_tempPath)

        Catch ex As Exception
            result = False
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Writes every non-directory tar entry of the package into the temp subfolder, recording each
    ''' path in _tempFiles. Any exception, including an entry outside the folder, is logged and
    ''' returns False; files written before it stay on disk and in the list for later cleanup.
    ''' </summary>
    Private Function ExtractPackageToTempDirectory(ByVal fileNameAndPath As String) As Boolean
        ' Scopes verbose call tracing to this method.
        Using log.VerboseCall()
            Dim result As Boolean = True
            Try

                'Get temp path and delete temp files if previously extracted
                Dim tempPath As String = Path.GetTempPath
                _tempPath = Path.Combine(tempPath, _appName)
                _tempPath = Path.Combine(_tempPath, TEMP_PACKAGE_SUBDIR)
                log.VerboseFormat("Extract: PackagePath = {0}", _tempPath)
                ' CreateDirectory also creates the application-level parent folder when it is
                ' missing.
                If Not Directory.Exists(_tempPath) Then
                    Directory.CreateDirectory(_tempPath)
                End If

                'Extract files from package and write to temp directory
                Using gzipInputStream As New GZipInputStream(File.Open(fileNameAndPath, FileMode.Open, FileAccess.Read))
                    Using tarInputStream As New TarInputStream(gzipInputStream)
                        ' A fresh list per extraction, created before the first entry is read.
                        _tempFiles = New List(Of String)
                        log.Verbose("Extract: Creating Files...")
                        Do
                            Dim currentEntry As TarEntry = tarInputStream.GetNextEntry
                            If (currentEntry Is Nothing) Then
                                Exit Do
                            End If
                            If Not currentEntry.IsDirectory Then
                                Dim extractFileNameAndPath As String = Path.Combine(_tempPath, currentEntry.Name)
                                ' Entries whose combined path resolves outside the extraction
                                ' folder, such as one named "..\..\x.dll", make the extraction
                                ' throw instead of writing the file.
                                If Not IsPathInsideFolder(extractFileNameAndPath, _tempPath) Then
                                    Throw New InvalidDataException(String.Format("Package entry '{0}' lies outside the extraction folder.", currentEntry.Name))
                                End If
                                ' The buffer is sized from the entry header: a size of 0 gives an
                                ' upper bound of -1, an empty array; sizes above Integer.MaxValue
                                ' make CInt throw.
                                Dim extractData As Byte() = New [Byte](CInt(currentEntry.Size) - 1) {}
                                ' Recorded before writing so cleanup also covers a file whose
                                ' write fails partway.
                                _tempFiles.Add(extractFileNameAndPath)
                                log.VerboseFormat("Extract: Creating File {0}", extractFileNameAndPath)
                                tarInputStream.Read(extractData, 0, CInt(currentEntry.Size))
                                FileUtils.CreateFile(extractData, extractFileNameAndPath)
                            End If
                        Loop
                        ' Closed explicitly before the Using blocks dispose the streams.
                        tarInputStream.Close()
                    End Using
                    gzipInputStream.Close()
                End Using

            Catch ex As Exception
                log.Error(ex)
                result = False
            End Try

            Return result
        End Using
    End Function

    ''' <summary>
    ''' GetFullPath resolves ".." segments in both paths before the prefix test. The trailing
    ''' separator keeps a sibling such as "...\DevicePackage2\a" from matching "...\DevicePackage".
    ''' The comparison ignores case.
    ''' </summary>
    Private Shared Function IsPathInsideFolder(ByVal fileNameAndPath As String, ByVal folder As String) As Boolean
        Dim baseFull As String = Path.GetFullPath(folder)
        If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            baseFull &= Path.DirectorySeparatorChar
        End If
        Return Path.GetFullPath(fileNameAndPath).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub FinalizePackageFile(ByRef package As PackageFile)
        Dim p As String = If(_metaData.Product, String.Empty).ToUpper
    End Sub

    ''' <summary>
    ''' Returns the chosen path or an empty string on cancel, in which case the MRU hook is not
    ''' called. CheckFileExists is off, so names not on disk are returned and OpenPackage filters
    ''' them out.
    ''' </summary>
    Private Function GetPackageNameAndPath() As String
        Dim result As String = String.Empty
        Dim filter As String = PACKAGE_FILE_EXT
        Dim filterString As String = MLString.ml_string(69, "Device Package Files {0}")
        Dim title As String = MLString.ml_string(70, "Open Device Package...")
        Using openFile As New OpenFileDialog
            ' The extension gives "(*.bef)|*.bef", which is placed into the localized template,
            ' for example "Device Package Files (*.bef)|*.bef".
            Dim filterFilter As String = String.Format("(*{0})|*{0}", filter)
            openFile.Filter = String.Format(filterString, filterFilter)
            openFile.FilterIndex = 1
            openFile.Title = title
            openFile.CheckFileExists = False
            openFile.InitialDirectory = _initialDirectory
            If openFile.ShowDialog() = DialogResult.Cancel Then
                Return String.Empty
            End If
            result = openFile.FileName
        End Using
        UpdatePackageMRUList(result)
        Return result
    End Function

    ''' <summary>
    ''' Only Firmware entries are uploaded; FirmwareCombined, Language and every other type return
    ''' False without changing status.
    ''' </summary>
    Private Function HandlePackageUpload(ByVal package As PackageFile, ByRef status As IStatusView.StatusMessages, ByRef fileTypeStr As String) As Boolean
        Dim result As Boolean = False
        Select Case package.FileType

            Case PackageFileTypes.Firmware
                result = UploadFirmware(package, status)
        End Select

        If result Then
            _lastFileUploadedSuccessfully = True
        Else
            _lastFileUploadedSuccessfully = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Defaults applied to top-level entries before parsing; ByRef is needed because PackageFile is
    ''' a structure.
    ''' </summary>
    Private Shared Sub InitPackageFile(ByRef package As PackageFile)
        package.TextID = -1
        package.FirmwareType = IApplication.ProductTypes.Unknown
        package.SubFiles = New ArrayList
        package.HasSubFiles = False
        package.ID = String.Empty
        package.IsMaster = False
    End Sub

    ''' <summary>
    ''' True when an entry with this Text is Firmware or FirmwareCombined; a matching entry of
    ''' another type does not stop the search, so a later entry with the same Text can still match.
    ''' </summary>
    Private Function IsFirmwarePackage(ByVal itemName As String) As Boolean
        Dim bRes As Boolean = False
        For Each pkg As PackageFile In _packageFiles
            If pkg.Text = itemName Then
                If pkg.FileType = PackageFileTypes.Firmware OrElse pkg.FileType = PackageFileTypes.FirmwareCombined Then
                    bRes = True
                    Exit For
                End If
            End If
        Next
        Return bRes
    End Function

    ''' <summary>
    ''' Parses one file element into file. Elements it does not know are skipped. It returns False
    ''' when the element has no attributes, when firmware_type appears on a non-Firmware entry, or
    ''' when language appears on a non-Language entry. Exceptions from Enum.Parse, CInt or
    ''' Boolean.Parse reach the caller.
    ''' </summary>
    Private Function ParseFileXmlData(ByVal data As StringReader, ByRef file As PackageFile, pathName As String) As Boolean
        Const SUCCESS_RETURN_VALUE As Boolean = True

        Dim bRet As Boolean = SUCCESS_RETURN_VALUE

        Using docReader As New XmlTextReader(data)
            Dim fileFound As Boolean = False
            Dim alreadyAdvanced As Boolean = False
            ' Read is skipped when the previous step already moved the reader onto the next node,
            ' so that node is not lost.
            Do While alreadyAdvanced OrElse docReader.Read
                alreadyAdvanced = False
                If Not bRet Then Exit Do
                Select Case docReader.NodeType
                    Case XmlNodeType.Element
                        Select Case docReader.Name
                            ' The first file element fills this file. Later file elements met
                            ' while parsing it are handled as sub files by AddFileAttributes,
                            ' whose ReadOuterXml already moves to the next node.
                            Case "file"
                                alreadyAdvanced = fileFound
                                bRet = Me.AddFileAttributes(docReader, pathName, file, fileFound)
                                ' When ReadOuterXml reached the end of input, Read is allowed to
                                ' run and returns False, ending the loop.
                                alreadyAdvanced = alreadyAdvanced AndAlso Not docReader.EOF
                            ' Order inside the element matters: firmware_type and language check
                            ' FileType, so type must come first. If firmware_type comes before
                            ' type, FileType is still Unknown and the parse returns False.
                            Case "type" : Dim fileType As String = docReader.ReadString.Trim : file.FileType = GetPackageFileType(fileType)
                            Case "id" : Dim ID As String = docReader.ReadString.Trim : file.ID = ID
                            Case "version"
                                Dim versionText As String = docReader.ReadString.Trim
                                Dim version As New VersionUtils.BaslerVersion(versionText)
                                file.Version = version
                            Case "build_date" : Dim date_time As String = docReader.ReadString.Trim : file.BuildDate = date_time
                            Case "part_number" : Dim partNumber As String = docReader.ReadString.Trim : file.PartNumber = partNumber
                            Case "firmware_type"
                                Dim firmwareType As String = docReader.ReadString.Trim
                                If file.FileType = PackageFileTypes.Firmware Then
                                    ' The trimmed text must be an integer, which is cast to the
                                    ' enum; non-numeric text throws.
                                    file.FirmwareType = CType(CInt(firmwareType), IApplication.ProductTypes)
                                Else
                                    bRet = False
                                End If
                            Case "boot_version"
                                Dim versionText As String = docReader.ReadString.Trim
                                Dim version As New VersionUtils.BaslerVersion(versionText)
                                file.BootVersion = version
                            Case "language"
                                Dim language As String = docReader.ReadString.Trim
                                file.Language = language
                                If file.FileType <> PackageFileTypes.Language Then bRet = False
                            Case "is_master"
                                Dim master As String = docReader.ReadString.Trim
                                ' Boolean.Parse accepts "true" or "false" in any case and throws
                                ' on anything else.
                                file.IsMaster = Boolean.Parse(master)
                        End Select
                    Case XmlNodeType.Comment
                        ' Comments add up, each trimmed and ending in a line break; comments
                        ' inside nested file elements go to the sub file, since that XML is parsed
                        ' separately.
                        file.Comments += docReader.Value.Trim + vbCrLf
                End Select
            Loop
            docReader.Close()
        End Using

        Return bRet

    End Function

    ''' <summary>
    ''' Walks the whole manifest: the package element is only entered, while metadata and each file
    ''' element are cut out with ReadOuterXml and parsed on their own. The walk stops after the
    ''' first part that fails, keeping the entries added before it.
    ''' </summary>
    Private Function ParseManifestFile(ByVal fileNameAndPath As String) As Boolean

        Const SUCCESS_RETURN_VALUE As Boolean = True 'Manifest file not found is OK

        Dim bRet As Boolean = SUCCESS_RETURN_VALUE

        Using docReader As New XmlTextReader(fileNameAndPath)
            ' Without a resolver, external DTDs and entities named in the manifest are not
            ' fetched.
            docReader.XmlResolver = Nothing
            Dim alreadyAdvanced As Boolean = False
            Do While alreadyAdvanced OrElse docReader.Read
                alreadyAdvanced = False
                If Not bRet Then Exit Do
                Select Case docReader.NodeType
                    Case XmlNodeType.Element
                        Select Case docReader.Name
                            Case "package"
                            Case "metadata"
                                Using stringReader As New StringReader(docReader.ReadOuterXml())
                                    ' ReadOuterXml already moved the reader to the next node, so
                                    ' the loop must not Read again unless the input has ended.
                                    alreadyAdvanced = Not docReader.EOF
                                    If Not ParseMetadataXmlData(stringReader) Then
                                        bRet = False
                                    End If
                                End Using
                            Case "file"
                                Using stringReader As New StringReader(docReader.ReadOuterXml())
                                    alreadyAdvanced = Not docReader.EOF
                                    ' Removing the file name leaves the folder with its trailing
                                    ' separator, for example
                                    ' "C:\Temp\App\DevicePackage\metadata.xml" gives
                                    ' "C:\Temp\App\DevicePackage\".
                                    Dim pathName As String = fileNameAndPath.Replace(Path.GetFileName(fileNameAndPath), String.Empty) 'Remove actual filename
                                    Dim file As New PackageFile
                                    InitPackageFile(file)
                                    ' A failed file parse is not added and sets bRet, which ends
                                    ' the walk on the next pass.
                                    If ParseFileXmlData(stringReader, file, pathName) Then
                                        FinalizePackageFile(file)
                                        _packageFiles.Add(file)
                                    Else
                                        bRet = False
                                    End If
                                End Using
                        End Select
                    Case XmlNodeType.Comment
                End Select
            Loop
            docReader.Close()
        End Using

        Return bRet

    End Function

    ''' <summary>
    ''' Reads the metadata element into a new record and replaces the stored metadata, so fields
    ''' missing from this package are cleared rather than kept from the last one. PackageType
    ''' defaults to "Firmware". Version and package_version both set Version, so whichever comes
    ''' later wins. Each comment replaces the previous one, leaving only the last. Nothing sets bRet
    ''' to False, so it returns True unless an exception escapes.
    ''' </summary>
    Private Function ParseMetadataXmlData(ByVal data As StringReader) As Boolean

        Const SUCCESS_RETURN_VALUE As Boolean = True

        Dim bRet As Boolean = SUCCESS_RETURN_VALUE

        Using docReader As New XmlTextReader(data)
            Dim metadata As New PackageMetadata
            metadata.PackageType = "Firmware"
            Do While docReader.Read
                If Not bRet Then Exit Do
                Select Case docReader.NodeType
                    Case XmlNodeType.Element
                        Select Case docReader.Name
                            Case "metadata"
                            Case "product"
                                Dim product As String = docReader.ReadString.Trim
                                metadata.Product = product
                            Case "contents"
                                Dim contents As String = docReader.ReadString.Trim
                                metadata.Contents = contents
                            Case "version"
                                'Used for packages prior to 3.3.1.24
                                Dim versionText As String = docReader.ReadString.Trim
                                Dim version As New VersionUtils.BaslerVersion(versionText)
                                metadata.Version = version
                            Case "package_version"
                                Dim versionText As String = docReader.ReadString.Trim
                                Dim version As New VersionUtils.BaslerVersion(versionText)
                                metadata.Version = version
                            Case "package_type"
                                metadata.PackageType = docReader.ReadString.Trim
                            Case "build_date"
                                Dim date_time As String = docReader.ReadString.Trim
                                metadata.BuildDate = date_time
                            Case "part_number"
                                Dim partNumber As String = docReader.ReadString.Trim
                                metadata.PartNumber = partNumber
                        End Select
                    Case XmlNodeType.Comment
                        metadata.Comments = docReader.Value.Trim + vbCrLf
                End Select
            Loop
            docReader.Close()
            _metaData = metadata
        End Using

        Return bRet

    End Function

#End Region

#Region "    IDisposable"

    ''' <summary>
    ''' Set after the first Dispose(Boolean) call so the extracted files are deleted only once.
    ''' </summary>
    Private disposedValue As Boolean        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Cleanup of extracted files runs only for an explicit Dispose, not from finalization.
        If Not Me.disposedValue Then
            If disposing Then
                DeleteExtractedPackageFiles()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Dispose(True) is called before the view is released, and the view is disposed outside the
    ''' guard; a second call finds _view already Nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)

        If _view IsNot Nothing Then
            _view.Dispose()
            _view = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Set by derived classes; when True the details tree shows versions with their change number.
    ''' </summary>
    Protected _inTestMode As Boolean

    ''' <summary>
    ''' Named logger shared by every method here for errors, warnings and verbose tracing.
    ''' </summary>
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.BasePackageController")

End Class
