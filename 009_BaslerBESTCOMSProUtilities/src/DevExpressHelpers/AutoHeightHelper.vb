Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpressHelpers
    ''' <summary>
    ''' Lets a grid view's column captions wrap, with the header row as tall as the tallest
    ''' wrapped caption.
    ''' </summary>
    Public Class AutoHeightHelper
        Implements IDisposable

        Private _view As GridView

        Public Sub New(ByVal view As GridView)
            _view = view
        End Sub

        Public Sub EnableColumnPanelAutoHeight()
            Dim header As AppearanceObject = _view.Appearance.HeaderPanel
            header.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            Dim height As Integer = 0
            For Each col As GridColumn In _view.Columns
                If col.Visible Then
                    ' Measures each visible caption wrapped at its column's width (at least 1
                    ' pixel) with no height limit, and keeps the tallest; hidden columns never
                    ' count.
                    height = Math.Max(height, TextRenderer.MeasureText(col.Caption, header.Font, New Size(Math.Max(col.Width, 1), 0), TextFormatFlags.WordBreak).Height)
                End If
            Next
            ' Adds 6 pixels of padding, so a tallest caption of 26 gives a row of 32; if nothing
            ' measured above 0, the row height stays unchanged.
            If height > 0 Then _view.ColumnPanelRowHeight = height + 6
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only drops the view reference; the wrap and row height already set on the view
            ' remain.
            _view = Nothing
        End Sub

    End Class
End Namespace
