' Shows a controller's product information in a settings view and lets the user rename the
' exciter. Initialize stores the controller and application and fills the help text, and BindData
' copies a ProductInfo into the text boxes. A right-button drag started on the view and dropped on
' either version box, with Ctrl and Alt held, switches both versions to full formatting and
' rebinds. The exciter name button sends the edited name to the controller.
Imports System.Text
Imports Basler.BESTCOMSPro.ccTool.App

Public Class ProductInfoView
    Inherits MainLibrary.BaseSettingsView
    Private _controller As ProductInfoController
    Private _app As MainLibrary.IApplication
    Private _showFullVersion As Boolean = False

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        ' TryCast leaves _controller as Nothing for any other controller type, which is why the
        ' exciter name handler checks it first.
        _controller = TryCast(controller, ProductInfoController)
        _app = controller.App

        Dim helpText As StringBuilder = New StringBuilder()
        helpText.AppendLine(MLString.ml_string(275, "The release time for the Flash configuration must match the current file's release time to have a valid Flash release file."))
        helpText.AppendLine(MLString.ml_string(276, "If no path is shown for a release file, then Flash was saved without creating a release file. Files that are not release files, will not have a release time."))
        helpText.AppendLine(MLString.ml_string(277, "Use the computer name and path to locate the proper release file for this configuration."))
        uiHelpText.Text = helpText.ToString()

        ' The base initialization runs after the help text is filled.
        MyBase.Initialize(controller)
    End Sub

    Friend Sub BindData(ByVal productInfo As Basler.BESTCOMSPro.ccTool.App.ProductInfo)
        With productInfo
            uiControllerName.Text = .ControllerType
            ' Hex text is left-padded to eight digits, so an ID of 255 shows as 000000FF; longer
            ' text is not cut.
            uiControllerID.Text = .ControllerID.ToString("X").PadLeft(8, "0"c)
            uiCommVersion.Text = .get_FormattedComVersion(_showFullVersion)
            uiCommVersionDate.Text = .CommVersionDate
            uiSoftwareVersion.Text = .get_FormattedSwVersion(_showFullVersion)
            uiSoftwareVersionDate.Text = .SoftwareVersionDate
            uiExciterName.Text = .ExciterName
            uiSerialNumber.Text = .SerialNumber

            ' These fields are only filled in after a communication with the controller
            ' Check to see if application is connected (don't rely on data from soon to be deleted DBase)
            If _app.IsConnected = True Then
                uiUserAreaSize.Text = .UserAreaSize.ToString()
                uiUserAreaUsedSize.Text = .UserAreaUsedBytes.ToString()
                uiFlashInitials.Text = .LastFlashSaveInfo.UserInitials
                uiFlashComputer.Text = .LastFlashSaveInfo.ComputerName
                uiFlashName.Text = .LastFlashSaveInfo.Username
                uiFlashPath.Text = .LastFlashSaveInfo.FilePath
                uiFlashReleaseTime.Text = .LastFlashSaveInfo.FlashSaveTime
            Else
                ' Blanking these fields, rather than leaving them as they were, keeps values from
                ' an earlier connection off the screen while disconnected.
                uiUserAreaSize.Text = String.Empty
                uiUserAreaUsedSize.Text = String.Empty
                uiFlashInitials.Text = String.Empty
                uiFlashComputer.Text = String.Empty
                uiFlashName.Text = String.Empty
                uiFlashPath.Text = String.Empty
                uiFlashReleaseTime.Text = String.Empty
            End If
            ' DateTime.MinValue marks a file that is not a release file, so it gets the message
            ' instead of a date.
            If .ReleaseFileTime > DateTime.MinValue Then
                uiFlashReleaseDate.Text = .ReleaseFileTime.ToString()
            Else
                uiFlashReleaseDate.Text = MLString.ml_string(278, "Not a Flash release file")
            End If

        End With

        ' The name can be edited only while connected and at a security level of 3 or higher.
        uiExciterName.Enabled = _app.IsConnected And _app.SecurityLevel > 2

    End Sub

    Private Sub ProductInfoView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Begin a drag-and-drop operation with the data.
            DoDragDrop("Test", DragDropEffects.Move)
        End If
    End Sub

    Private Sub uiCommVersion_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles uiSoftwareVersion.DragEnter, uiCommVersion.DragEnter
        ' In the standard KeyState bits, 42 is right mouse (2), Ctrl (8) and Alt (32); all three
        ' must be present to accept the Move effect.
        If (e.KeyState And 42) = 42 Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub uiCommVersion_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles uiSoftwareVersion.DragDrop, uiCommVersion.DragDrop
        ' Only Ctrl and Alt (8 plus 32) are required at drop time, since the mouse button has
        ' already been released.
        If (e.KeyState And 40) = 40 Then
            ' Nothing in this class sets the flag back to False, so full versions stay shown for
            ' the rest of the view's life.
            _showFullVersion = True

            BindData(_app.ProductInfo)
        End If
    End Sub

    Private Sub uiExciterName_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles uiExciterName.ButtonClick
        If _controller IsNot Nothing Then
            _controller.UpdateExciterName(uiExciterName.Text)
        End If
    End Sub
End Class
