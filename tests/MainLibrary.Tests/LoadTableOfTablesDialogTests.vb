Imports System.Drawing
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>File > Connect: the dialog showing the steps of loading the device's table of tables.</summary>
Public Class LoadTableOfTablesDialogTests

    ''' <summary>Each step reads by its name, its arrow or check (not a blank square) beside the name, not over it; after the load all but the last are checked.</summary>
    <Fact>
    Public Sub EachStepShowsItsNameWithItsImageBeside()
        Using device As New StandIn("DECS-2100"), dialog As New LoadTableOfTablesDialog()
            Dim domain As Domain = New Basler.BESTCOMSPro.ccTool.Shell.ccTool(CultureInfo.InvariantCulture).createDomain()
            domain.Connection = device.Connect()
            ' The program shows the dialog on its UI thread, where the loader's progress is posted.
            Dim testContext As SynchronizationContext = SynchronizationContext.Current
            SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
            Try
                Assert.Equal(DialogResult.OK, dialog.ShowDialog(Nothing, domain, Nothing))
            Finally
                SynchronizationContext.SetSynchronizationContext(testContext)
            End Try
            domain.Connection.Disconnect()
            Dim labels As Label() = dialog.Controls.Cast(Of Control)().Concat(dialog.Controls.Find("Panel1", False).Single().Controls.Cast(Of Control)()).OfType(Of Label)().ToArray()
            Dim texts As Rectangle() = labels.Where(Function(l) l.Text <> "").Select(Function(l) Aligned(l, TextRenderer.MeasureText(l.Text, l.Font), l.TextAlign)).ToArray()
            Dim steps As Label() = labels.Where(Function(l) l.Image IsNot Nothing).ToArray()
            Assert.NotEmpty(steps)
            For Each stepLabel As Label In steps
                Dim image As Rectangle = Aligned(stepLabel, stepLabel.Image.Size, stepLabel.ImageAlign)
                Assert.DoesNotContain(texts, Function(t) t.IntersectsWith(image))
                Dim bitmap As Bitmap = CType(stepLabel.Image, Bitmap)
                Assert.True(Enumerable.Range(0, 256).Select(Function(i) bitmap.GetPixel(i Mod 16, i \ 16)).Distinct().Count() > 1, stepLabel.Name)
            Next
            Assert.DoesNotContain(labels, Function(l) l.Text.StartsWith("Static"))
            ' The steps were marked in order: each is checked and the arrow is left on the last.
            Dim marks As Integer() = labels.Where(Function(l) l.ImageList IsNot Nothing AndAlso l.Text = "").OrderBy(Function(l) l.Top).Select(Function(l) l.ImageIndex).ToArray()
            Assert.Equal(Enumerable.Repeat(1, 7).Concat({0}), marks)
        End Using
    End Sub

    ''' <summary>Where a label draws content of the given size by the given alignment, in its form's coordinates.</summary>
    Private Shared Function Aligned(label As Label, size As Size, align As ContentAlignment) As Rectangle
        Dim area As Rectangle = label.ClientRectangle
        Dim x As Integer = If((align And (ContentAlignment.TopLeft Or ContentAlignment.MiddleLeft Or ContentAlignment.BottomLeft)) <> 0, 0,
            If((align And (ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight)) <> 0, area.Width - size.Width, (area.Width - size.Width) \ 2))
        Dim y As Integer = If((align And (ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight)) <> 0, 0,
            If((align And (ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight)) <> 0, area.Height - size.Height, (area.Height - size.Height) \ 2))
        Dim bounds As New Rectangle(x, y, size.Width, size.Height)
        Dim control As Control = label
        Do Until TypeOf control Is Form
            bounds.Offset(control.Location)
            control = control.Parent
        Loop
        Return bounds
    End Function
End Class
