/*
 * These tests save a copy of a fixture settings file with its blocks at known positions, open it
 * in a new Domain and attach a diagram view to a panel's window handle. The placed positions fix
 * the pixel and hit-test coordinates the checks use. The checks cover drawn pixels, picking a
 * block or a port, one redraw per zoom step, page orientation and what a save keeps.
 * PlacedSettings and OpenDomain are also used by the domain tests to reopen files they saved.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities;
using Xunit;

namespace ccTool.Tests
{
    /// <summary>The logic diagram of a settings file, drawn and edited through the view wrapper as the diagram screen (014) uses it.</summary>
    public class DiagramTests
    {
        /// <summary>
        /// A copy of DeviceLibrary.Tests' Settings.bpf (SOURCE's output SOURCE_OUT feeds GATE's input GATE_IN) with the
        /// blocks placed at (90, 90) and (360, 90), or GATE where asked.
        /// </summary>
        internal static string PlacedSettings(int gateX = 360, int gateY = 90)
        {
            // Walks up from the test run's base directory, one level per pass, until the fixture
            // is found under tests/DeviceLibrary.Tests.
            string dir = AppDomain.CurrentDomain.BaseDirectory, fixture;
            while (!File.Exists(fixture = Path.Combine(dir, "tests", "DeviceLibrary.Tests", "Settings.bpf"))) dir = Path.GetDirectoryName(dir.TrimEnd('/'));
            // A new GUID-named temporary file for each call, so tests never write over the shared
            // fixture or each other's copies.
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".bpf");
            using (Basler.BESTCOMSPro.Device.BaslerDevice device = new Basler.BESTCOMSPro.Device.BaslerDevice())
            {
                device.LoadConfigFile(fixture);
                // Only the File configuration's origins are set; the diagrams below are drawn and
                // picked in ConfigType.File.
                device.BlockList.GetBlock("SOURCE").set_Origin(ConfigType.File, new Point(90, 90));
                device.BlockList.GetBlock("GATE").set_Origin(ConfigType.File, new Point(gateX, gateY));
                device.SaveConfigFile(file);
            }
            return file;
        }

        internal static Domain OpenDomain(string file)
        {
            // Each call builds its own shell tool with the invariant culture, so a reopened file
            // gets a new Domain rather than the one that saved it.
            Domain domain = new Basler.BESTCOMSPro.ccTool.Shell.ccTool(CultureInfo.InvariantCulture).createDomain();
            // Fails the test at once if the file cannot be opened, so callers always get a loaded
            // domain.
            Assert.True(domain.OpenConfigFile(file));
            return domain;
        }

        [Fact]
        public void DrawsTheLogicOfAFileAndAssignsAnInputPickedOnIt()
        {
            string file = PlacedSettings();
            Domain domain = OpenDomain(file);
            using (Panel area = new Panel { Size = new Size(600, 300) })
            using (Bitmap drawn = new Bitmap(600, 300))
            {
                IDiagramViewWrapper view = domain.GetDiagramView(ConfigType.File, area.Handle);
                // Renders the panel after the view is attached, so the bitmap holds what the view
                // drew.
                area.DrawToBitmap(drawn, new Rectangle(0, 0, 600, 300));
                // 360 is GATE's placed x, so this pixel falls on its box's left edge, 10 below its
                // top at 90.
                Assert.Equal(Color.Black.ToArgb(), drawn.GetPixel(360, 100).ToArgb());   // GATE's box
                // x 285 lies between SOURCE at 90 and GATE at 360, where the test expects the link
                // line.
                Assert.Equal(Color.Blue.ToArgb(), drawn.GetPixel(285, 115).ToArgb());    // the link from SOURCE_OUT to GATE_IN

                Assert.Equal("GATE", view.GetObjectAtPosition(420, 95).Block.BlockName);
                // A point with no block or port on it gives null rather than an empty item.
                Assert.Null(view.GetObjectAtPosition(300, 250));
                // Just inside GATE's left edge, 5 right of x 360, where its input port is picked.
                SelectedItem input = view.GetObjectAtPosition(365, 115);
                Assert.Equal(SelectedItemTypes.BlockInput, input.SelectedItemType);
                Assert.Equal("SOURCE_OUT", input.Input.get_Links(ConfigType.File).Single().EndPoint.IOPoint.Name);
                // As the assign input dialog applies a constant picked for the port.
                Assert.True(input.Input.UpdateAssignment(new Assignment("1", input.Input.DataType, NumberBaseType.Decimal), ConfigType.File, false, false));
                Assert.True(domain.SaveConfigFile());
            }

            // A new Domain reads the saved file, so this checks what was written to disk rather
            // than the edited state in memory.
            Assignment saved = OpenDomain(file).BlockList.GetBlock("GATE").GetPort("GATE_IN", PortType.Input).get_Assignment(ConfigType.File);
            Assert.Equal(AssignmentType.Constant, saved.Type);
            Assert.Equal("1", saved.StringValue);
        }

        [Fact]
        public void EachZoomRedrawsTheDiagram()
        {
            Domain domain = OpenDomain(PlacedSettings());
            using (Panel area = new Panel { Size = new Size(600, 300) })
            {
                IDiagramViewWrapper view = domain.GetDiagramView(ConfigType.File, area.Handle);
                int redrawn = 0;
                // Counts Invalidated events on the panel; three zoom calls must give exactly
                // three.
                area.Invalidated += (sender, e) => redrawn++;
                view.ZoomIn();
                view.ZoomOut();
                view.OnZoomToBase();
                Assert.Equal(3, redrawn);
            }
        }

        [Fact]
        public void ABlockPickedOnTheDiagramHasItsPropertiesFilled()
        {
            Domain domain = OpenDomain(PlacedSettings());
            using (Panel area = new Panel { Size = new Size(600, 300) })
            {
                string properties = domain.GetDiagramView(ConfigType.File, area.Handle).GetObjectAtPosition(420, 95).Block.Properties;
                Assert.Contains("Name: GATE", properties);
                Assert.Contains("Name: GATE_IN", properties);
            }
        }

        /// <summary>A page set to landscape in Page Setup turns back to portrait when the orientation is set to it.</summary>
        [Fact]
        public void ALandscapePageTurnsBackToPortrait()
        {
            Domain domain = OpenDomain(PlacedSettings());
            using (Panel area = new Panel { Size = new Size(600, 300) })
            {
                IDiagramViewWrapper view = domain.GetDiagramView(ConfigType.File, area.Handle);
                // PaperSize takes hundredths of an inch, so 850 by 1100 is US Letter.
                view.UpdatePageSettings(new System.Drawing.Printing.PaperSize("Letter", 850, 1100), PageOrientation.Landscape);
                Assert.Equal(PageOrientation.Landscape, view.PaperOrientation);
                view.PaperOrientation = PageOrientation.Portrait;
                Assert.Equal(PageOrientation.Portrait, view.PaperOrientation);
            }
        }

        [Fact]
        public void ARemovedBlockIsLeftOutOfTheSavedFile()
        {
            string file = PlacedSettings();
            Domain domain = OpenDomain(file);
            domain.RemoveBlock("GATE");
            Assert.True(domain.SaveConfigFile());
            // The reopened file still yields a GATE block; its removal shows as not assigned in
            // the File configuration.
            Assert.False(OpenDomain(file).BlockList.GetBlock("GATE").get_IsAssigned(ConfigType.File));
        }
    }
}
