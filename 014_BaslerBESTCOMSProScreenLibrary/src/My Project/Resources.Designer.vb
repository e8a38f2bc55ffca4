Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>Strongly typed access to the project's Resources.resx (button images; blank placeholders).</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Basler.BESTCOMSPro.ScreenLibrary.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property up_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("up_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property down_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("down_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property double_chevron_up_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("double_chevron_up_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property double_chevron_down_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("double_chevron_down_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property left_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("left_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property right_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("right_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property enter_arrow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("enter_arrow"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
