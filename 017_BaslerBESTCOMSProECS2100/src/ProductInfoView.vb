' Shows a device's product, version, user-area and last Flash save details in a settings view,
' filled from a ProductInfo object. Initialize must run before BindData, because it stores the
' controller that BindData reads without a null check. BindData shows the user-area and Flash-save
' fields only while the app is connected. The exciter name field is editable only when connected
' with a security level above 2. Its button sends the typed name back through the controller.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App

''' <summary>
''' Display the product info, communication version and software version
''' </summary>
Class ProductInfoView
    Inherits BaseSettingsView

#Region " Member variables "
    ''' <summary>
    ''' Set only in Initialize; stays Nothing if the controller passed there is not a
    ''' ProductInfoController.
    ''' </summary>
    Private _controller As ProductInfoController
#End Region

#Region " Public Constructor "
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
#End Region

#Region " Public Methods "
    Public Overrides Sub Initialize(ByVal controller As BaseController)
        ' TryCast yields Nothing instead of throwing when the controller is of another type.
        _controller = TryCast(controller, ProductInfoController)

        ' AppendLine ends each of the three help lines with a line break, so they show as separate
        ' lines in one text block.
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine(ml_string(204, "The release time for the Flash configuration must match the current file's release time to have a valid Flash release file."))
        sb.AppendLine(ml_string(205, "If no path is shown for a release file, then Flash was saved without creating a release file. Files that are not release files, will not have a release time."))
        sb.AppendLine(ml_string(206, "Use the computer name and path to locate the proper release file for this configuration."))
        uiHelpText.Text = sb.ToString()

        ' The help text is set before the base initialization runs.
        MyBase.Initialize(controller)
    End Sub

    ''' <summary>
    ''' Bind the product info data to the form
    ''' </summary>
    ''' <param name="productInfo">Product Info</param>
    Public Sub BindData(ByVal productInfo As ProductInfo)
        With productInfo

            'bind the controller type
            uiControllerName.Text = .ControllerType
            ' Formats as uppercase hex, padded on the left to eight digits, so 255 gives "FF" and
            ' then "000000FF". Longer values are not cut.
            uiControllerID.Text = .ControllerID.ToString("X").PadLeft(8, "0"c)
            uiExciterName.Text = .ExciterName

            'bind the communication version
            uiCommVersion.Text = .FormattedComVersion
            uiCommVersionDate.Text = .CommVersionDate

            'bind the software version
            uiSoftwareVersion.Text = .FormattedSwVersion
            uiSoftwareVersionDate.Text = .SoftwareVersionDate

            ' When not connected, these fields are cleared so that values from an earlier bind are
            ' not left showing.
            If _controller.App.IsConnected Then
                'bind the user area size
                uiUserAreaSize.Text = .UserAreaSize.ToString()
                uiUserAreaUsedSize.Text = .UserAreaUsedBytes.ToString()

                uiFlashInitials.Text = .LastFlashSaveInfo.UserInitials
                uiFlashComputer.Text = .LastFlashSaveInfo.ComputerName
                uiFlashName.Text = .LastFlashSaveInfo.Username
                uiFlashPath.Text = .LastFlashSaveInfo.FilePath
                uiFlashReleaseTime.Text = .LastFlashSaveInfo.FlashSaveTime
            Else
                uiUserAreaSize.Text = String.Empty
                uiUserAreaUsedSize.Text = String.Empty
                uiFlashInitials.Text = String.Empty
                uiFlashComputer.Text = String.Empty
                uiFlashName.Text = String.Empty
                uiFlashPath.Text = String.Empty
                uiFlashReleaseTime.Text = String.Empty
            End If

            ' Date.MinValue means no release time, so a message is shown instead of a date.
            If .ReleaseFileTime > Date.MinValue Then
                uiFlashReleaseDate.Text = .ReleaseFileTime.ToString()
            Else
                uiFlashReleaseDate.Text = ml_string(207, "Not a Flash release file")
            End If

            'Only allow the user to modify the exciter name when logged in as a user with full access
            uiExciterName.Enabled = _controller.App.IsConnected And _controller.App.SecurityLevel > 2

        End With
    End Sub

#End Region

#Region " Event Handlers "
    Private Sub uiExciterName_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles uiExciterName.ButtonClick
        ' Guards against a controller that failed the cast in Initialize.
        If _controller IsNot Nothing Then
            _controller.UpdateExciterName(uiExciterName.Text)
        End If
    End Sub
#End Region

End Class
