Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App

''' <summary>
''' Modeless block help window of the device's Block Help command: the blocks of the device on the
''' left, the help of the chosen block on the right. The owner keeps one instance and disposes it
''' when BlockHelpDialogClosed is raised.
''' </summary>
Public Class BlockHelpDialog
    Inherits Form

    Public Event BlockHelpDialogClosed()

    Private _app As IApplication
    Private WithEvents uiBlocks As New ListBox With {.Dock = DockStyle.Left, .Width = 180, .Sorted = True}
    Private ReadOnly uiBlockHelp As New BlockHelp With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Block Help"
        Size = New Size(900, 600)
        ShowInTaskbar = False
        Controls.Add(uiBlockHelp)
        Controls.Add(uiBlocks)
    End Sub

    ''' <summary>
    ''' Lists the blocks of the application and shows the window; a block name selects that block.
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As IWin32Window, ByVal app As IApplication, Optional ByVal blockName As String = Nothing)
        _app = app
        uiBlocks.Items.Clear()
        For Each block As IBlock In app.BlockList
            uiBlocks.Items.Add(block.BlockName)
        Next
        If blockName IsNot Nothing Then
            uiBlocks.SelectedItem = blockName
        End If
        If Not Visible Then
            MyBase.Show(owner)
        End If
    End Sub

    Private Sub uiBlocks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiBlocks.SelectedIndexChanged
        If uiBlocks.SelectedItem IsNot Nothing Then
            uiBlockHelp.Initialize(_app, CStr(uiBlocks.SelectedItem))
        End If
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        MyBase.OnFormClosed(e)
        RaiseEvent BlockHelpDialogClosed()
    End Sub
End Class
