Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>Strongly typed access to the project's Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Basler.BESTCOMSPro.Communications.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property REMOVE_IPADDRESS_PROMPT() As String
            Get
                Return ResourceManager.GetString("REMOVE_IPADDRESS_PROMPT")
            End Get
        End Property

    End Module

End Namespace
