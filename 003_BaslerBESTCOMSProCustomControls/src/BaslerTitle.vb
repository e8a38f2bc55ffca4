''' <summary>
''' A label that sets itself to the bold title font after InitializeComponent, overriding designer
''' settings.
''' </summary>
Public Class BaslerTitle
    Inherits BaslerLabel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Font = New Font(Utilities.FormUtils.GetTitleFont(), FontStyle.Bold)
    End Sub

End Class
