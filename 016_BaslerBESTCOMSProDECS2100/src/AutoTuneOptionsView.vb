Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' AutoTune options dialog: the AutoTune block's option settings (its controls come from the
''' device database's screen definition for this view) and a Close button.
''' </summary>
Public Class AutoTuneOptionsView
    Inherits BaseSettingsView

    Private _block As AutoTuneLogicBlock
    Private WithEvents uiClose As New Button With {.Text = "Close", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        MyBase.New()
        Me.Name = "AutoTuneOptionsView"
        Me.Controls.Add(uiClose)
        Me.AcceptButton = uiClose
    End Sub

    ''' <summary>
    ''' The AutoTune screen's block, whose options this dialog shows.
    ''' </summary>
    Friend Sub InitBlock(ByVal block As AutoTuneLogicBlock)
        _block = block
    End Sub

End Class
