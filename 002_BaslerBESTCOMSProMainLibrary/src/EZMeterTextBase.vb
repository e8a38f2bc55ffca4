''' <summary>
''' Text meter that passes each value to the base SetValue, then shows GetCurrentValue for the same
''' context in uiBaseValue.
''' </summary>
Public Class EZMeterTextBase

    Protected Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub Init(app As IApplication, proplst As List(Of Global.Basler.BESTCOMSPro.MainLibrary.DXMeterProperty))
        MyBase.Init(app, proplst)
    End Sub

    Public Overrides Sub SetValue(val As String, Optional context As String = "")
        MyBase.SetValue(val, context)
        uiBaseValue.Text = GetCurrentValue(context)
    End Sub

End Class
