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
            Return GetType(Resources).Assembly.GetManifestResourceStream("Basler.BESTCOMSPro.DECS_2100." & name)
        End Function

        Friend ReadOnly Property Lower() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("Lower.png"))
            End Get
        End Property

        Friend ReadOnly Property Raise() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetStream("Raise.png"))
            End Get
        End Property

    End Module

End Namespace
