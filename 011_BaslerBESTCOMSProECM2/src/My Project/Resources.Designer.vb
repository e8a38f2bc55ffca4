Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's images, read from the blank placeholder files embedded from
    ''' My Project/Resources.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private Function GetStream(name As String) As Global.System.IO.Stream
            Return GetType(Resources).Assembly.GetManifestResourceStream("Basler.BESTCOMSPro.ECM2." & name)
        End Function

        Friend ReadOnly Property OpenFile() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("OpenFile.png"))
            End Get
        End Property

        Friend ReadOnly Property close_16x16() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("close_16x16.png"))
            End Get
        End Property

        Friend ReadOnly Property SaveFile() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("SaveFile.png"))
            End Get
        End Property

    End Module

End Namespace
