' Label whose hit testing can be turned off at runtime. With CaptureMouse False, WndProc answers
' WM_NCHITTEST with -1 (HTTRANSPARENT), so mouse input falls through to the window beneath it. In
' design mode every message goes to the base class, so the label stays selectable.
Imports System.Windows.Forms
Imports System.Drawing
Imports Basler.BESTCOMSPro.CustomControls.SmartTagDesigners
Imports System.ComponentModel
Imports System.ComponentModel.Design

Partial Public Class BaslerLabel
    Inherits Label

#Region "Private Member Variables"

    ''' <summary>
    ''' Read only in WndProc; True keeps normal label hit testing.
    ''' </summary>
    Private _captureMouse As Boolean = True

#End Region

#Region "Public Constructor"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Properties"
    <Category("Basler Properties") _
        , DefaultValue(True) _
        , Description("Tells the control whether or not to capture the mouse.") _
    > _
    Public Property CaptureMouse() As Boolean
        Get
            Return _captureMouse
        End Get
        Set(ByVal value As Boolean)
            _captureMouse = value
        End Set

    End Property

#End Region

#Region "Overriden Methods"

    Protected Overrides Sub WndProc(ByRef m As Message)
        If Me.DesignMode Then
            MyBase.WndProc(m)
        Else
            Const WM_NCHITTEST As Integer = &H84
            If Not _captureMouse _
            AndAlso (m.Msg = WM_NCHITTEST) Then
                m.Result = New IntPtr(-1)
            Else
                MyBase.WndProc(m)
            End If
        End If
    End Sub

#End Region

End Class
