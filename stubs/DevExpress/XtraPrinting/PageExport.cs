// Stand-in for DevExpress.XtraPrinting export, written for this project: pages to PDF (one picture per page), PNG, or the text of the bricks as TXT/CSV.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;

namespace DevExpress.XtraPrinting
{
    internal static class PageExport
    {
        const float Dpi = 150;

        internal static Bitmap Render(Page page, int number, int count, float dpi)
        {
            var bmp = new Bitmap(Math.Max(1, (int)(page.PageSize.Width * dpi / 100)), Math.Max(1, (int)(page.PageSize.Height * dpi / 100)));
            bmp.SetResolution(dpi, dpi);
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                g.ScaleTransform(dpi / 100, dpi / 100);
                page.Draw(g, number, count);
            }
            return bmp;
        }

        internal static void Write(IList<Page> pages, string fileName)
        {
            switch (Path.GetExtension(fileName).ToLowerInvariant())
            {
                case ".pdf": WritePdf(pages, fileName); break;
                case ".png":
                    for (int i = 0; i < pages.Count; i++)
                        using (var bmp = Render(pages[i], i + 1, pages.Count, Dpi))
                            bmp.Save(i == 0 ? fileName : Path.ChangeExtension(fileName, null) + "-" + (i + 1) + ".png", ImageFormat.Png);
                    break;
                case ".csv": File.WriteAllLines(fileName, Lines(pages, ",", s => "\"" + s.Replace("\"", "\"\"") + "\"")); break;
                default: File.WriteAllLines(fileName, Lines(pages, "\t", s => s)); break;
            }
        }

        /// <summary>The text bricks of the documents, one line per brick row, left to right.</summary>
        static IEnumerable<string> Lines(IList<Page> pages, string separator, Func<string, string> quote)
        {
            foreach (var content in pages.Select(p => p.Content).Where(c => c != null).Distinct())
                foreach (var row in content.Bricks.Where(b => b.Text != null).GroupBy(b => b.Rect.Top).OrderBy(r => r.Key))
                    yield return string.Join(separator, row.OrderBy(b => b.Rect.Left).Select(b => quote(b.Text)));
        }

        /// <summary>A PDF whose pages are JPEG pictures of the pages.</summary>
        static void WritePdf(IList<Page> pages, string fileName)
        {
            using (var file = new FileStream(fileName, FileMode.Create))
            {
                var offsets = new List<long>();
                Action<string> text = s => { var b = Encoding.ASCII.GetBytes(s); file.Write(b, 0, b.Length); };
                Action<int> begin = n => { while (offsets.Count < n) offsets.Add(0); offsets[n - 1] = file.Position; text(n + " 0 obj\n"); };
                text("%PDF-1.4\n");
                int count = pages.Count;
                begin(1); text("<< /Type /Catalog /Pages 2 0 R >>\nendobj\n");
                begin(2); text("<< /Type /Pages /Count " + count + " /Kids [" + string.Join(" ", Enumerable.Range(0, count).Select(i => (3 + i * 3) + " 0 R")) + "] >>\nendobj\n");
                for (int i = 0; i < count; i++)
                {
                    int n = 3 + i * 3;
                    float w = pages[i].PageSize.Width * 0.72f, h = pages[i].PageSize.Height * 0.72f;
                    byte[] jpeg; int pw, ph;
                    using (var bmp = Render(pages[i], i + 1, count, Dpi))
                    using (var ms = new MemoryStream()) { bmp.Save(ms, ImageFormat.Jpeg); jpeg = ms.ToArray(); pw = bmp.Width; ph = bmp.Height; }
                    string W = w.ToString("0.##", System.Globalization.CultureInfo.InvariantCulture), H = h.ToString("0.##", System.Globalization.CultureInfo.InvariantCulture);
                    begin(n); text("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " + W + " " + H + "] /Resources << /XObject << /Im0 " + (n + 2) + " 0 R >> >> /Contents " + (n + 1) + " 0 R >>\nendobj\n");
                    string content = "q " + W + " 0 0 " + H + " 0 0 cm /Im0 Do Q";
                    begin(n + 1); text("<< /Length " + content.Length + " >>\nstream\n" + content + "\nendstream\nendobj\n");
                    begin(n + 2); text("<< /Type /XObject /Subtype /Image /Width " + pw + " /Height " + ph + " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " + jpeg.Length + " >>\nstream\n");
                    file.Write(jpeg, 0, jpeg.Length); text("\nendstream\nendobj\n");
                }
                long xref = file.Position;
                text("xref\n0 " + (offsets.Count + 1) + "\n0000000000 65535 f \n");
                foreach (var o in offsets) text(o.ToString("D10") + " 00000 n \n");
                text("trailer\n<< /Size " + (offsets.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            }
        }
    }
}
