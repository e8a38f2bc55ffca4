Imports System.Windows.Forms
''' <summary>
''' Thin layout with no caption label and no panel border. Both base references are left as Nothing.
''' </summary>
Public Class EZSelectBlockNodeThin : Inherits EZSelectBlockNodeBase

#Region " Event Handlers "

    Public Sub New()
        InitializeComponent()
        uiEZBlockList.DisableErrorBorderDraw = True
        InitControls()
    End Sub

    Protected Sub InitControls()
        uiBaseEzBlockList = uiEZBlockList
        uiBaseManualPanel = uiManualPanel
        uiBaseManual = uiManual
        uiBaseView = uiView
        uiBaseCaption = Nothing
        uiBaseMoreBlockPort = uiMoreBlockPort
        uiBasePanelBorder = Nothing

        'the block list is set to autosize in the designer because if it isn't
        'autosize and you make the font bigger in the localization, you can no longer see all of the text
        'so for the thin style make it not autosize at run time
        uiEZBlockList.AutoSize = False

        ' The manual panel sits on the list's top-left corner, so either one appears in the same
        ' spot.
        uiManualPanel.Left = uiEZBlockList.Left
        uiManualPanel.Top = uiEZBlockList.Top
    End Sub

#End Region


#Region " Control Events "

    Private Sub uiManual_KeyDown(sender As Object, e As KeyEventArgs) Handles uiManual.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the read-only manual box moves focus to the next control after this one.
            Me.FindForm.SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

#End Region
End Class
