' Shows a modeless window that draws a navigation view of the controller's diagram into uiDrawArea
' and reports the cursor position in pixels and inches. Show must be called first. It stores the
' app and controller, gets the diagram wrapper from the device app, fits it to the draw area and
' subscribes to its mouse moves. Resize refits the view, and closing the form closes the wrapper.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Partial Public Class NavigationView

    Private _app As IApplication
    Private _controller As DiagramViewController
    Private _plugin As IDeviceApp
    Private _configType As ConfigType

    Private WithEvents _diagramView As IDiagramViewWrapper

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Overloads Sub Show(app As IApplication, controller As DiagramViewController, config As ConfigType)
        _app = app
        If TypeOf app Is IDeviceApp Then
            _plugin = TryCast(app, IDeviceApp)
        End If

        _controller = controller
        _configType = config
        Me.Text = Me.Text & String.Format(" - {0}", config)

        ' The wrapper draws into the draw area's window handle, and the config type passed in
        ' comes from the controller, not from the config argument.
        _diagramView = _plugin.GetNavigationView(_controller.ConfigType, Me.uiDrawArea.Handle)
        _diagramView.ZoomToFit(True)
        AddHandler _diagramView.MouseMove, AddressOf NavigationView_MouseMove

        'startposition is centerscreen in designer, set to parent so it does not always show up in same location while dragging between monitors
        Me.StartPosition = FormStartPosition.CenterParent
        ' Showing with the controller's view as owner ties this window to that view.
        Me.Show(_controller.View)
    End Sub

    Private Sub NavigationView_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Fix for OLD BUG 1652: Cannot close NavigationView with multiple monitors
        _diagramView.Close()
    End Sub

    Private Sub NavigationView_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Using g As Graphics = Me.uiDrawArea.CreateGraphics
            Dim pt As Point
            Dim zm As Single = _diagramView.ZoomFactor

            pt = CType(_diagramView.GetCurrentPosition, Point)

            ' Inches come from pixels divided by DPI times zoom. At 96 DPI, a point at x=192 shows
            ' 2.00 in. at zoom 1.0 and 1.00 in. at zoom 2.0.
            uiStatusCoordinates.Caption = String.Format(MLString.ml_string(1301, "Position ({0},{1}) px. :: ({2:F2},{3:F2}) in."), pt.X.ToString(), pt.Y.ToString(), pt.X / (g.DpiX * zm), pt.Y / (g.DpiY * zm))
        End Using
    End Sub

    Private Sub NavigationView_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize can fire before Show assigns the wrapper, so refitting waits until it exists.
        If Not _diagramView Is Nothing Then
            _diagramView.ZoomToFit(True)
        End If
    End Sub
End Class
