''' <summary>
''' Acts as a window that does no package work itself: each user action becomes an event carrying
''' the controls a handler needs to read or fill. On load it raises two events with its file and
''' status lists so a handler can populate them. Clicks on the open, move and upload buttons, and
''' selection or check changes in the file list, are passed on with the relevant lists and the
''' details tree. Handlers must be attached before the window loads, or the initial population
''' events go unheard.
''' </summary>
Public Class DevicePackageView


#Region " Public Events "

    Friend Event InitFileList(ByVal ctl As CheckedListBox)
    Friend Event InitStatusList(ByVal lstBox As ListBox)
    Friend Event OpenPackage()
    Friend Event UploadFiles(ByVal fileListBox As CheckedListBox, ByVal statusListBox As ListBox)
    Friend Event MoveSelectedItemUp(ByVal lstBox As CheckedListBox)
    Friend Event MoveSelectedItemDown(ByVal lstBox As CheckedListBox)
    Friend Event SelectedItemChanged(ByVal lstBox As CheckedListBox, ByVal detailsCtl As TreeView)
    Friend Event ItemCheckChanged(ByVal lstBox As CheckedListBox, ByVal e As ItemCheckEventArgs)

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Set only in the constructor and read only during Load, where StyleUpgrade relabels the
    ''' upload button.
    ''' </summary>
    Private ReadOnly _mode As BasePackageController.PackageModes

#End Region

#Region " Public Methods "

    Public Sub New(ByVal mode As BasePackageController.PackageModes)

        InitializeComponent()

        _mode = mode
    End Sub

#End Region

#Region " Private Methods "

    Private Sub DevicePackageView_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If _mode = BasePackageController.PackageModes.StyleUpgrade Then

            ' Label the upload button as "Upgrade" (ML_Comment_MainLib - Label for button that starts communication and file transfer) 
            uiUploadButton.Text = MLString.ml_string(72, "Upgrade")

        End If

        ' Both init events are raised only here, once per load, after the relabel step.
        RaiseEvent InitFileList(uiPackageFiles)
        RaiseEvent InitStatusList(uiStatusList)

    End Sub

    Private Sub uiOpenPackage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiOpenPackage.Click
        RaiseEvent OpenPackage()
    End Sub

    Private Sub uiMoveup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiMoveup.Click
        RaiseEvent MoveSelectedItemUp(uiPackageFiles)
    End Sub

    Private Sub uiMoveDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiMoveDown.Click
        RaiseEvent MoveSelectedItemDown(uiPackageFiles)
    End Sub

    Private Sub uiPackageFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiPackageFiles.SelectedIndexChanged
        RaiseEvent SelectedItemChanged(uiPackageFiles, uiFileDetails)
    End Sub

    Private Sub uiPackageFiles_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) _
    Handles uiPackageFiles.ItemCheck
        ' ItemCheck fires before the item's checked state changes, so a handler must read
        ' e.NewValue rather than the list's current checked items.
        RaiseEvent ItemCheckChanged(uiPackageFiles, e)
    End Sub

    Private Sub uiUploadButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiUploadButton.Click
        RaiseEvent UploadFiles(uiPackageFiles, uiStatusList)
    End Sub

    Private Sub uiClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Appends at the end with no trimming, so messages pile up while the window stays open.
    ''' </summary>
    Friend Sub AddStatusMessage(ByVal message As String)
        uiStatusList.Items.Add(message)
    End Sub

#End Region

End Class
