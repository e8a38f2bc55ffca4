' Windows Forms view for gas turbine settings that enables its controls from the controller's
' editability and widens the fuel group to the valve group's right edge on resize and on first
' display.
Option Strict On
Option Explicit On

Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports ccTool.WizardDialog
Imports Basler.BESTCOMSPro
Imports Basler.BESTCOMSPro.Utilities


Partial Friend Class GasTurbineSettings
    Inherits BaseSimView

 

#Region " Overridden Methods "

    Protected Overrides Sub SetControlState()

        ' Set Enable property on view controls based on IsEditable property of controller
        MyBase.Controller.SetControlsEnabledProperty(_controller.IsEditable)

    End Sub

    'Control resizing
    Private Sub GasTurbineSettings_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The fuel group's width is set to the valve group's right edge, so it spans from the fuel
        ' group's left edge to there.
        grpFuel.Width = grpValve.Left + grpValve.Width
        If IsModal Then
            ' A modal form grows to fit, for example fuel width 600 plus tab left 10 plus 50 gives
            ' 660.
            Me.Width = grpFuel.Width + tbcGasTurb.Left + 50
        End If
    End Sub

    ''' <summary>
    ''' Shown applies the same sizing before any resize occurs.
    ''' </summary>
    Private Sub GasTurbineSettings_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        grpFuel.Width = grpValve.Left + grpValve.Width
        If IsModal Then
            Me.Width = grpFuel.Width + tbcGasTurb.Left + 50
        End If
    End Sub

#End Region
End Class
