' A DevExpress wait form that passes caption and description changes to the base form and also
' copies them onto its progress panel.
Imports DevExpress.XtraWaitForm
Public Class DifferenceReportWaitForm
    Inherits WaitForm

    Sub New()
        InitializeComponent()
        ' Lets the panel grow to fit longer captions or descriptions.
        Me.progressPanel1.AutoHeight = True
    End Sub

    Public Overrides Sub SetCaption(caption As String)
        MyBase.SetCaption(caption)
        Me.progressPanel1.Caption = caption
    End Sub

    Public Overrides Sub SetDescription(description As String)
        MyBase.SetDescription(description)
        Me.progressPanel1.Description = description
    End Sub

    Public Overrides Sub ProcessCommand(cmd As [Enum], arg As Object)
        MyBase.ProcessCommand(cmd, arg)
    End Sub

    Public Enum WaitFormCommand
        SomeCommandId
    End Enum
End Class
