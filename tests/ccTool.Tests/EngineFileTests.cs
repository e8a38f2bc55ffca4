/*
 * Exercises the engine's Domain through its file jobs and its diagram view. Each test opens a
 * Domain on settings from DiagramTests, answers its file dialogs with a temp file through Answer,
 * and runs one job. Some tests then reopen the saved file, or read the exported file, to check the
 * result. The diagram tests give the view a Panel's handle, and Mouse drives it by calling the
 * Control's protected mouse handlers.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Basler.BESTCOMSPro.ccTool.App;
using Basler.BESTCOMSPro.Utilities;
using Xunit;

namespace ccTool.Tests
{
    /// <summary>The engine's file and diagram jobs of the Configurations menu and the diagram screen, through the Domain.</summary>
    public class EngineFileTests
    {
        /// <summary>The mouse pressed at one point of the control and let go at another.</summary>
        private static void Mouse(Control control, int x, int y, int toX, int toY)
        {
            // OnMouseDown and OnMouseUp are protected on Control, so reflection calls them to
            // raise the same events a real click or drag would, without a visible window.
            System.Reflection.BindingFlags flags = System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance;
            // A press and a release at one point act as a click, and at two points as a drag from
            // the first point to the second.
            typeof(Control).GetMethod("OnMouseDown", flags).Invoke(control, new object[] { new MouseEventArgs(MouseButtons.Left, 1, x, y, 0) });
            typeof(Control).GetMethod("OnMouseUp", flags).Invoke(control, new object[] { new MouseEventArgs(MouseButtons.Left, 1, toX, toY, 0) });
        }

        /// <summary>The file dialogs of the domain answer with this file, as the plug-in's dialogs do when the user picks it.</summary>
        private static void Answer(Domain domain, string file)
        {
            // Handlers are added with +=, so a second call on one domain adds more answers rather
            // than replacing these. Both dialogs name one path, so an export writes the very file
            // an import read.
            domain.OnSaveFileDialog += args => { args.FileName = file; args.Result = DialogResult.OK; };
            domain.OnOpenFileDialog += args => { args.FileName = file; args.Result = DialogResult.OK; };
        }

        [Fact]
        public void UserDefinitionsAndDescriptionsAreExportedAndImported()
        {
            // One temp file serves both ways, so each export overwrites the lines written for the
            // import before it, and the assertions check a round trip.
            string file = Path.GetTempFileName();
            File.WriteAllLines(file, new[] { "Pump\tthe feed pump" });
            Domain domain = DiagramTests.OpenDomain(DiagramTests.PlacedSettings());
            Answer(domain, file);
            domain.ImportUserDefinitions();
            Assert.True(domain.UserDefinitions.Contains("Pump"));
            domain.ExportUserDefinitions();
            Assert.Contains("Pump\tthe feed pump", File.ReadAllLines(file));

            // A description line has three tab-separated fields: the block, its port and the text.
            File.WriteAllLines(file, new[] { "GATE\tGATE_IN\tfrom the source" });
            domain.ImportUserDescriptions();
            domain.ExportUserDescriptions();
            Assert.Contains("GATE\tGATE_IN\tfrom the source", File.ReadAllLines(file));
        }

        [Fact]
        public void ImportedUserDefinitionsAreSavedWithTheFile()
        {
            // The settings path is kept so the same file can be reopened after saving.
            string file = DiagramTests.PlacedSettings(), definitions = Path.GetTempFileName();
            File.WriteAllLines(definitions, new[] { "Pump\tthe feed pump" });
            Domain domain = DiagramTests.OpenDomain(file);
            Answer(domain, definitions);
            domain.ImportUserDefinitions();
            Assert.True(domain.SaveConfigFile());
            // A fresh Domain on the same path sees Pump only if the definition was written into
            // the configuration file, not just kept in memory.
            Assert.True(DiagramTests.OpenDomain(file).UserDefinitions.Contains("Pump"));
        }

        [Fact]
        public void ABlocksUserDefinitionsAreItsOwnNamedAndSavedWithTheFile()
        {
            string file = DiagramTests.PlacedSettings(), definitions = Path.GetTempFileName();
            File.WriteAllLines(definitions, new[] { "Pump\tthe feed pump", "Fan\tthe cooling fan" });
            Domain domain = DiagramTests.OpenDomain(file);
            Answer(domain, definitions);
            domain.ImportUserDefinitions();
            domain.BlockList.GetBlock("GATE").UserDefinitions.Value = "Fan";   // as the Application Config view's User_Definitions column takes an edit
            Assert.True(domain.SaveConfigFile());

            Domain reopened = DiagramTests.OpenDomain(file);
            Assert.Equal("Fan", reopened.BlockList.GetBlock("GATE").UserDefinitions.Value);
            // SOURCE was given no definition, so after reopening it reads as an empty string, not
            // null.
            Assert.Equal(string.Empty, reopened.BlockList.GetBlock("SOURCE").UserDefinitions.Value);
        }

        [Fact]
        public void ARenameCancelledInTheUserDefinitionsDialogIsGone()
        {
            string definitions = Path.GetTempFileName();
            File.WriteAllLines(definitions, new[] { "Fan\tthe cooling fan" });
            Domain domain = DiagramTests.OpenDomain(DiagramTests.PlacedSettings());
            Answer(domain, definitions);
            domain.ImportUserDefinitions();
            // The aborted pass runs first, so "Fan" is still there for it to restore; the
            // committed pass then renames it to "Valve" for good.
            foreach (bool ok in new[] { false, true })
            {
                UserDefinitionsList list = domain.UserDefinitions;   // as the User Definitions dialog opens, renames and ends
                list.BeginTransaction();
                list.First().Name = "Valve";
                if (ok) list.CommitTransaction(); else list.AbortTransaction();
                Assert.Equal(ok ? "Valve" : "Fan", domain.UserDefinitions.Value);
            }
        }

        [Fact]
        public void InputAssignmentsAreSavedAndOnlyUnassignedInputsTakeANewImport()
        {
            string file = Path.GetTempFileName();
            Domain domain = DiagramTests.OpenDomain(DiagramTests.PlacedSettings());
            Answer(domain, file);
            domain.SaveInputAssignments();
            // The placed settings link SOURCE_OUT to GATE_IN, so saving writes that input's row
            // with its source block and port.
            Assert.Contains("GATE\tGATE_IN\tSOURCE\tSOURCE_OUT", File.ReadAllLines(file));

            File.WriteAllLines(file, new[] { "GATE\tGATE_IN\t\t1" });
            // GATE_IN already holds a Port assignment, so a new-only import leaves it as it is and
            // skips the "1" from the file.
            domain.ImportNewInputAssignments();
            IBlockIO input = domain.BlockList.GetBlock("GATE").GetPort("GATE_IN", PortType.Input);
            Assert.Equal(AssignmentType.Port, input.get_Assignment(ConfigType.File).Type);
            // A full import replaces existing assignments as well, so GATE_IN now takes the value
            // from the file.
            domain.ImportInputAssignments();
            Assert.Equal("1", input.get_Assignment(ConfigType.File).StringValue);
        }

        [Fact]
        public void DiagramZoomsToADraggedBoxBendsALinkAndIsExported()
        {
            string file = Path.GetTempFileName();
            Domain domain = DiagramTests.OpenDomain(DiagramTests.PlacedSettings());
            Answer(domain, file);
            using (Panel area = new Panel { Size = new Size(600, 300) })
            {
                IDiagramViewWrapper view = domain.GetDiagramView(ConfigType.File, area.Handle);
                Mouse(area, 285, 115, 285, 115);   // a right-click picks the link from SOURCE_OUT to GATE_IN
                Assert.True(view.GetObjectAtPosition(285, 115).Link.AddMultiplePoints(2));
                Link bent = view.GetObjectAtPosition(285, 115).Link;
                Assert.Equal(2, bent.Points.Count());
                bent.RemoveAllPoints();
                // RemoveAllPoints clears the two bend points just added, so the link is straight
                // again.
                Assert.Equal(0, view.GetObjectAtPosition(285, 115).Link.Points.Count());

                view.OnZoomToBox();
                // Dragging a box of 300 by 150 in a 600 by 300 area fills the area at twice the
                // size: 600 / 300 = 300 / 150 = 2.
                Mouse(area, 0, 0, 300, 150);
                Assert.Equal(2f, view.ZoomFactor);

                view.ExportMetafile();
                using (Image exported = Image.FromFile(file)) Assert.True(exported.Width >= 450);
            }
        }

        [Fact]
        public void AlignObjectsToGridMovesAnOffGridBlockOntoAGridPoint()
        {
            // GATE is placed at (365, 95), which is off the grid.
            string file = DiagramTests.PlacedSettings(365, 95);
            Domain domain = DiagramTests.OpenDomain(file);
            using (Panel area = new Panel { Size = new Size(600, 300) })
                domain.GetDiagramView(ConfigType.File, area.Handle).AlignObjectsToGrid();
            Assert.True(domain.SaveConfigFile());
            using (Basler.BESTCOMSPro.Device.BaslerDevice device = new Basler.BESTCOMSPro.Device.BaslerDevice())
            {
                device.LoadConfigFile(file);
                // Each coordinate moves to the nearest multiple of 9: 365 lies between 360 and 369
                // and is nearer 369, and 95 lies between 90 and 99 and is nearer 99.
                Assert.Equal(new Point(369, 99), device.BlockList.GetBlock("GATE").get_Origin(ConfigType.File));   // the grid's spacing is 9
            }
        }
    }
}
