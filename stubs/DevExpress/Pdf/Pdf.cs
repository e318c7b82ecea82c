// Stand-in for DevExpress.Pdf (not served by any registry): PdfDocumentProcessor reading PDF files through PdfPig
// (text, annotations, embedded images); a page bitmap comes from poppler's pdftoppm when present, else a blank page.
// Written from the suite's callers.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using Pig = UglyToad.PdfPig;

namespace DevExpress.Pdf
{
    public class PdfRectangle
    {
        public PdfRectangle(double left, double bottom, double right, double top) { Left = left; Bottom = bottom; Right = right; Top = top; }
        public double Left { get; }
        public double Bottom { get; }
        public double Right { get; }
        public double Top { get; }
        public double Width => Right - Left;
        public double Height => Top - Bottom;
    }

    public class PdfAnnotation
    {
        public string Contents { get; set; }
        public string Name { get; set; }
        public PdfRectangle Rect { get; set; }
    }

    public class PdfPage
    {
        public PdfRectangle MediaBox { get; internal set; }
        public PdfRectangle CropBox { get; internal set; }
        public PdfRectangle TrimBox { get; internal set; }
        public int Rotate { get; internal set; }
        public IList<PdfAnnotation> Annotations { get; internal set; } = new List<PdfAnnotation>();
    }

    public class PdfDocument
    {
        public IList<PdfPage> Pages { get; } = new List<PdfPage>();
    }

    public class PdfDocumentArea
    {
        public PdfDocumentArea(int pageNumber, PdfRectangle area) { PageNumber = pageNumber; Area = area; }
        public int PageNumber { get; }
        public PdfRectangle Area { get; }
    }

    public class PdfDocumentProcessor : IDisposable
    {
        Pig.PdfDocument pig;
        byte[] bytes;
        public PdfDocument Document { get; private set; }

        public void LoadDocument(string path) => Load(File.ReadAllBytes(path));
        /// <summary>
        /// detach is ignored: the file is read whole into memory, so the processor never keeps it
        /// open, whichever value is passed.
        /// </summary>
        public void LoadDocument(string path, bool detach) => LoadDocument(path);
        public void LoadDocument(Stream stream)
        {
            using (var ms = new MemoryStream()) { stream.CopyTo(ms); Load(ms.ToArray()); }
        }
        public void LoadDocument(Stream stream, bool detach) => LoadDocument(stream);

        void Load(byte[] data)
        {
            CloseDocument();
            bytes = data;
            pig = Pig.PdfDocument.Open(data);
            var doc = new PdfDocument();
            for (int n = 1; n <= pig.NumberOfPages; n++)
            {
                var p = pig.GetPage(n);
                var media = Rect(p.MediaBox.Bounds);
                var crop = Rect(p.CropBox.Bounds);
                // TrimBox takes the crop box even when the page declares its own trim box, where
                // DevExpress reads the page's own entry.
                var page = new PdfPage { MediaBox = media, CropBox = crop, TrimBox = crop, Rotate = p.Rotation.Value };
                foreach (var a in p.GetAnnotations())
                    page.Annotations.Add(new PdfAnnotation { Contents = a.Content, Name = a.Name, Rect = Rect(a.Rectangle) });
                doc.Pages.Add(page);
            }
            Document = doc;
        }

        static PdfRectangle Rect(Pig.Core.PdfRectangle r) => new PdfRectangle(r.Left, r.Bottom, r.Right, r.Top);

        Pig.Content.Page PageOf(int pageNumber)
        {
            if (pig == null) throw new InvalidOperationException("No document is loaded.");
            return pig.GetPage(pageNumber);
        }

        public string GetPageText(int pageNumber)
        {
            var page = PageOf(pageNumber);
            // Words joined by spaces, lines by line breaks, in reading order.
            var lines = page.GetWords().GroupBy(w => Math.Round(w.BoundingBox.Bottom)).OrderByDescending(g => g.Key)
                .Select(g => string.Join(" ", g.OrderBy(w => w.BoundingBox.Left).Select(w => w.Text)));
            return string.Join(Environment.NewLine, lines);
        }

        /// <summary>The images drawn in the area of the page that can be decoded (PNG-convertible or JPEG).</summary>
        public List<Bitmap> GetImages(PdfDocumentArea area)
        {
            var list = new List<Bitmap>();
            foreach (var img in PageOf(area.PageNumber).GetImages())
            {
                var b = img.Bounds;
                var a = area.Area;
                if (a != null && (b.Right < a.Left || b.Left > a.Right || b.Top < a.Bottom || b.Bottom > a.Top)) continue;
                try
                {
                    byte[] data = img.TryGetPng(out var png) ? png : img.RawBytes.ToArray();
                    list.Add(new Bitmap(new MemoryStream(data)));
                }
                catch (Exception) { }
            }
            return list;
        }

        /// <summary>The page as a bitmap whose longest side is largestEdgeLength pixels.</summary>
        public Bitmap CreateBitmap(int pageNumber, int largestEdgeLength)
        {
            var page = Document.Pages[pageNumber - 1];
            double w = page.CropBox.Width, h = page.CropBox.Height, scale = largestEdgeLength / Math.Max(1, Math.Max(w, h));
            int pw = Math.Max(1, (int)(w * scale)), ph = Math.Max(1, (int)(h * scale));
            var rendered = Render(pageNumber, largestEdgeLength);
            if (rendered != null) return rendered;
            // When pdftoppm gives no image, the page comes back blank white at the crop box's
            // proportions, where DevExpress draws the page content itself.
            var bmp = new Bitmap(pw, ph);
            using (var g = Graphics.FromImage(bmp)) g.Clear(Color.White);
            return bmp;
        }

        Bitmap Render(int pageNumber, int size)
        {
            string dir = Path.Combine(Path.GetTempPath(), "pdfpage_" + Guid.NewGuid().ToString("N"));
            try
            {
                Directory.CreateDirectory(dir);
                string pdf = Path.Combine(dir, "in.pdf");
                File.WriteAllBytes(pdf, bytes);
                var psi = new ProcessStartInfo("pdftoppm", $"-f {pageNumber} -l {pageNumber} -png -singlefile -scale-to {size} \"{pdf}\" \"{Path.Combine(dir, "page")}\"")
                { UseShellExecute = false, CreateNoWindow = true, RedirectStandardError = true };
                using (var p = Process.Start(psi)) { p.StandardError.ReadToEnd(); p.WaitForExit(60000); }
                string png = Path.Combine(dir, "page.png");
                if (!File.Exists(png)) return null;
                using (var fs = new MemoryStream(File.ReadAllBytes(png))) return new Bitmap(new Bitmap(fs));
            }
            catch (Exception) { return null; }
            finally { try { Directory.Delete(dir, true); } catch (Exception) { } }
        }

        public void CloseDocument() { pig?.Dispose(); pig = null; Document = null; bytes = null; }
        public void Dispose() => CloseDocument();
    }
}
