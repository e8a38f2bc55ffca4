// Stand-in for DevExpress.XtraReports.UI (a report of bands holding labels and pictures) written for this project from its callers.
// Sizes are in hundredths of an inch; the report is laid out as bricks on a PrintingSystem and shown in a preview window.
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraReports.UI
{
    public abstract class XRControl
    {
        public Point Location { get; set; }
        public Size Size { get; set; }
        public SizeF SizeF { get => Size; set => Size = Size.Round(value); }
        public int Top => Location.Y;
        public int Height => Size.Height;
        internal abstract Brick CreateBrick();
    }

    public class XRLabel : XRControl
    {
        public string Text { get; set; }
        public Font Font { get; set; } = new Font("Times New Roman", 9.75f);
        public bool CanGrow { get; set; } = true;
        public bool CanShrink { get; set; }
        public DevExpress.XtraPrinting.TextAlignment TextAlignment { get; set; }
        internal override Brick CreateBrick()
        {
            int col = (int)TextAlignment % 3;
            return new TextBrick { TextValue = Text, Font = Font, Sides = BorderSide.None, HAlignment = col == 0 ? StringAlignment.Near : col == 1 ? StringAlignment.Center : StringAlignment.Far };
        }
    }

    public class XRPictureBox : XRControl
    {
        public Image Image { get; set; }
        public ImageSizeMode Sizing { get; set; }
        internal override Brick CreateBrick() => new ImageBrick { Image = Image, SizeMode = Sizing };
    }

    public class XRControlCollection : List<XRControl> { }

    public abstract class Band
    {
        public XRControlCollection Controls { get; } = new XRControlCollection();
        public int Height { get; set; }
        public bool KeepTogether { get; set; }
        /// <summary>Height the band takes: its own, or down to its lowest control.</summary>
        internal int ActualHeight { get { int h = Height; foreach (var c in Controls) h = System.Math.Max(h, c.Top + c.Height); return h; } }
    }
    public class PageHeaderBand : Band { }
    public class DetailBand : Band { }
    public class BandCollection : List<Band> { }

    public class XtraReport : System.ComponentModel.Component
    {
        public Margins Margins { get; set; } = new Margins(100, 100, 100, 100);
        public BandCollection Bands { get; } = new BandCollection();
        public PrintingSystem PrintingSystem { get; } = new PrintingSystem();

        /// <summary>Lays the bands out one under the other (pixels at 96 dpi) on the printing system; page header bands repeat at the top of every page.</summary>
        public void CreateDocument()
        {
            BrickGraphics g = new BrickGraphics(), header = new BrickGraphics();
            float y = 0, hy = 0;
            foreach (var band in Bands)
            {
                bool top = band is PageHeaderBand;
                foreach (var c in band.Controls)
                    (top ? header : g).DrawBrick(c.CreateBrick(), new RectangleF(c.Location.X * 0.96f, (top ? hy : y) + c.Location.Y * 0.96f, c.Size.Width * 0.96f, c.Size.Height * 0.96f));
                if (top) hy += band.ActualHeight * 0.96f; else y += band.ActualHeight * 0.96f;
            }
            header.Height = hy;
            PrintingSystem.PageSettings.Margins = Margins;
            PrintingSystem.SetContent(g, null, hy > 0 ? header : null);
        }

        public void ShowPreviewDialog()
        {
            CreateDocument();
            PreviewForm.Show(PrintingSystem, null);
        }
    }

    /// <summary>A window with the pages and a tool strip (print, page setup, export, zoom, close).</summary>
    internal static class PreviewForm
    {
        internal static void Show(PrintingSystemBase ps, IWin32Window owner)
        {
            using (var form = new Form { Text = ps.Document.Name, Width = 900, Height = 700, StartPosition = FormStartPosition.CenterParent })
            {
                var view = new DevExpress.XtraPrinting.Control.PrintControl { Dock = DockStyle.Fill, PrintingSystem = ps };
                var bar = new ToolStrip();
                foreach (var cmd in new[] { PrintingSystemCommand.Print, PrintingSystemCommand.PageSetup, PrintingSystemCommand.ExportPdf, PrintingSystemCommand.ZoomIn, PrintingSystemCommand.ZoomOut, PrintingSystemCommand.ClosePreview })
                {
                    var c = cmd;
                    bar.Items.Add(c.ToString(), null, (s, e) => ps.ExecCommand(c));
                }
                form.Controls.Add(view);
                form.Controls.Add(bar);
                form.ShowDialog(owner);
            }
        }
    }
}
