' A settings view built on the simulation base view that enables its two editing controls only
' when data is editable and simulation control is on, and shortens itself when shown modally.
Imports Basler.BESTCOMSPro.MainLibrary

Friend Class SystemSettings
    Inherits BaseSimView

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub SetControlState()
        MyBase.SetControlState()
        Dim simControl As ISimulationController = _controller
        ' Both conditions must hold; either one alone leaves the controls disabled.
        Dim blnIsDataEditable as Boolean = (_controller.IsEditable() And simControl.IsSimPcControlEnabled)

        uiApplyPP1.Enabled = blnIsDataEditable
        uiActiveLine.Enabled = blnIsDataEditable
    End Sub

    Private Sub SystemSettings_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If (IsModal AndAlso Not uiExciterConstantGroup.Visible) Then
            ' Removes the hidden group's height so the modal window keeps no space for it.
            Height -= uiExciterConstantGroup.Height
        End If
    End Sub

End Class
