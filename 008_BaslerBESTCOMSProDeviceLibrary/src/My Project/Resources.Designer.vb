Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's images and icon, read from the blank placeholder files embedded from
    ''' My Project/Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private Function GetStream(name As String) As Global.System.IO.Stream
            Return GetType(Resources).Assembly.GetManifestResourceStream("Basler.BESTCOMSPro.DeviceLibrary." & name)
        End Function

        Friend ReadOnly Property ArrowLeft() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("ArrowLeft.png"))
            End Get
        End Property

        Friend ReadOnly Property ArrowRight() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("ArrowRight.png"))
            End Get
        End Property

        Friend ReadOnly Property question() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("question.png"))
            End Get
        End Property

        Friend ReadOnly Property BESTCOMSPro_SoftwareIcon() As Global.System.Drawing.Icon
            Get
                Return New Global.System.Drawing.Icon(GetStream("BESTCOMSPro_SoftwareIcon.ico"))
            End Get
        End Property

    End Module

End Namespace
