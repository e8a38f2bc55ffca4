Imports System.Drawing
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.CustomControls

''' <summary>
''' Setting controls: a setting the device does not support stays disabled; numbers shown in
''' display units are kept in the device's base units.
''' </summary>
Public Class ControlTests

    <Fact>
    Public Sub UnsupportedSettingStaysDisabledUntilCompatibleAgain()
        Using box As New BaslerCheckBox()
            ' While incompatible the box stays disabled even when Enabled is set True; becoming
            ' compatible again restores the Enabled value last asked for.
            box.IsCompatible = False
            box.Enabled = True
            Assert.False(box.Enabled)
            box.IsCompatible = True
            Assert.True(box.Enabled)
            ' Disabled before compatibility is lost, it stays disabled when compatibility returns.
            box.Enabled = False
            box.IsCompatible = False
            box.IsCompatible = True
            Assert.False(box.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CheckedChangedHandlersRunWithoutBeingEnabledFirst()
        Using box As New BaslerCheckBox()
            Dim raised As Integer = 0
            ' Counts each raise of the event.
            AddHandler box.CheckedChanged, Sub(sender, e) raised += 1
            ' The box was never enabled; setting Checked once must raise the event exactly once.
            box.Checked = True
            Assert.Equal(1, raised)
        End Using
    End Sub

    <Fact>
    Public Sub LayoutRenderedBeforeItsFormIsShownSizesItsControls()
        ' The form is never shown, so Render runs before any Show.
        Using form As New Form(), layout As New ControlLayoutUC With {.DisplayCount = 2, .ControlHeight = 60}
            form.Controls.Add(layout)
            Dim first As New Panel(), second As New Panel()
            layout.AddControl(first)
            layout.AddControl(second)
            layout.Render()
            ' Each added control gets ControlHeight, 60.
            Assert.Equal(60, first.Height)
            Assert.Equal(60, second.Height)
        End Using
    End Sub

    <Fact>
    Public Sub DisplayValueConvertsToBaseUnitsAndBack()
        ' Multiplies by 1000 into base units and divides by 1000 on the way back.
        Dim special As INumericControl.SpecialConversionDelegate =
            Function(name, e) If(e.FromBaseUnits, e.Value / 1000, e.Value * 1000)
        Dim settings As New ControlHelpers.ConversionSettings(2, 10, special, False)
        Dim baseValue As Double = ControlHelpers.ConvertToBaseUnits("uiValue", 10, settings)
        ' 10 in display units is 30000 in base units, and converting that back gives 10 again.
        Assert.Equal(30000, baseValue)
        Assert.Equal(10, ControlHelpers.ConvertFromBaseUnits("uiValue", baseValue, settings))
    End Sub

    <Fact>
    Public Sub PdfViewerShowsTheLinkToItsDocument()
        ' An empty temporary file, deleted once the form and viewer are disposed.
        Dim file As String = Path.GetTempFileName()
        Using form As New Form With {.ClientSize = New Size(400, 200)}, viewer As New BaslerPdfViewer With {.Dock = DockStyle.Fill}
            form.Controls.Add(viewer)
            ' Shown so the viewer paints on screen, where CopyFromScreen reads the pixels.
            form.Show()
            viewer.FileName = file
            ' About 20 rounds of message pumping and 20 ms sleeps let the viewer take the file
            ' name and repaint.
            For i As Integer = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Next
            Using shot As New Bitmap(400, 200), g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(viewer.PointToScreen(Point.Empty), Point.Empty, shot.Size)
                ' The viewer's first child control is cast to LinkLabel; its link color must
                ' appear in at least one pixel of the 400 × 200 capture.
                Dim linkColor As Integer = CType(viewer.Controls(0), LinkLabel).LinkColor.ToArgb()
                Assert.Contains(linkColor, From x In Enumerable.Range(0, 400) From y In Enumerable.Range(0, 200) Select shot.GetPixel(x, y).ToArgb())
            End Using
        End Using
        IO.File.Delete(file)
    End Sub

End Class
