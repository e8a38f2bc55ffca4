Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Public Class PurchaseBlockDialog

#Region "Fields"

    ''' <summary>
    ''' The invalid key
    ''' </summary>
    Private INVALID_KEY As String = MLString.ml_string(1050, "This is not a valid Purchase Block key.")

    ''' <summary>
    ''' The block not found
    ''' </summary>
    Private BLOCK_NOT_FOUND As String = MLString.ml_string(1051, "Block {0} could not be found in the controller.")

    ''' <summary>
    ''' The invalid controller
    ''' </summary>
    Private INVALID_CONTROLLER As String = MLString.ml_string(1052, "This key is not valid for the {0} controller.")

    ''' <summary>
    ''' The purchase error
    ''' </summary>
    Private PURCHASE_ERROR As String = MLString.ml_string(1053, "Unable to purchase block.")

    ''' <summary>
    ''' The purchase success
    ''' </summary>
    Private PURCHASE_SUCCESS As String = MLString.ml_string(1054, "Block {0} has been successfully purchased.")

    ''' <summary>
    ''' The app
    ''' </summary>
    Private _app As IApplication

    ''' <summary>
    ''' The plugin
    ''' </summary>
    Private _plugin As IDeviceApp

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows the dialog.
    ''' </summary>
    ''' <param name="app">The app.</param>
    ''' <returns>DialogResult</returns>
    Public Overloads Function ShowDialog(ByVal app As IApplication) As DialogResult
        _app = app
        _plugin = TryCast(_app, IDeviceApp)

        Dim _msg As New System.Text.StringBuilder
        _msg.Append(MLString.ml_string(1055, "To purchase a block for this controller, send the Block Name, Number, and the Controller ID to Basler Electric to get a Purchase Key for the block."))
        _msg.AppendLine(String.Empty)
        _msg.AppendLine(MLString.ml_string(1056, "If you already have an Purchase Key, copy it into the box and press Purchase."))

        uiPurchaseBlockInstructions.Text = _msg.ToString

        uiController.Text = _plugin.ControllerID.ToString("X8")
        uiPurchase.Enabled = False
        Me.LoadBlockList()
        Return MyBase.ShowDialog(_app.MainView)
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Handles the TextChanged event of the uiActivationKey control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub uiActivationKey_TextChanged(sender As Object, e As EventArgs) Handles uiActivationKey.TextChanged
        uiPurchase.Enabled = Not String.IsNullOrEmpty(uiActivationKey.Text)
    End Sub

    ''' <summary>
    ''' Handles the Click event of the uiClose control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub uiClose_Click(sender As Object, e As EventArgs) Handles uiClose.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the uiPurchase control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
    Private Sub uiPurchase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiPurchase.Click
        If Not String.IsNullOrEmpty(uiActivationKey.Text) Then
            ValidateKey(uiActivationKey.Text)
        End If
    End Sub

    ''' <summary>
    ''' Loads the block list.
    ''' </summary>
    Private Sub LoadBlockList()
        uiBlockList.Items.Clear()
        For Each blk As Block In _app.BlockList
            If blk IsNot Nothing AndAlso blk.IsPurchased = False Then
                uiBlockList.Items.Add(blk)
            End If
        Next

        uiBlockList.DisplayMember = "BlockName"
    End Sub

    ''' <summary>
    ''' Validates the key and purchases the block it names.
    ''' </summary>
    Private Sub ValidateKey(key As String)
        Dim des As String = _plugin.DesKey
        Dim iv As String = _plugin.DesIV
        Dim parsedKey As ActivationParms = ActivationUtils.ParseKey(key, des, iv)
        Dim errmsg As String = String.Empty
        Dim purchasemsg As String = String.Empty
        Dim purchased As Boolean = False

        If parsedKey.KeyType = ActivationKeyType.Purchase Then
            Dim foundBlock As IBlock

            If parsedKey.ControllerID = _plugin.ControllerID Then
                foundBlock = _app.BlockList.FindBlock(parsedKey.BlockNumber)

                If foundBlock IsNot Nothing Then
                    uiBlockList.Text = foundBlock.BlockName
                    uiBlockNumber.Text = parsedKey.BlockNumber.ToString
                    uiController.Text = parsedKey.ControllerID.ToString("X8")

                    If _plugin.PurchaseBlock(parsedKey.BlockNumber) Then
                        purchased = True
                        purchasemsg = String.Format(PURCHASE_SUCCESS, String.Format("{0} - {1}", foundBlock.BlockNumber, foundBlock.BlockName))
                    End If
                Else
                    errmsg = String.Format(BLOCK_NOT_FOUND, parsedKey.BlockNumber)
                End If
            Else
                errmsg = String.Format(INVALID_CONTROLLER, _plugin.ControllerID.ToString("X8"))
            End If
        Else
            errmsg = INVALID_KEY
        End If

        If purchased Then
            CustomMessageBoxController.ShowMessage(Me, purchasemsg, errmsg, "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Information, False, True)
            LoadBlockList()
        Else
            CustomMessageBoxController.ShowMessage(Me, PURCHASE_ERROR, errmsg, "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Error, False, True)
        End If
    End Sub

    Private Sub uiBlockList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiBlockList.SelectedIndexChanged
        If uiBlockList.SelectedItem IsNot Nothing AndAlso TypeOf uiBlockList.SelectedItem Is Block Then
            uiBlockNumber.Text = TryCast(uiBlockList.SelectedItem, Block).BlockNumber.ToString
        End If

    End Sub

#End Region

End Class
