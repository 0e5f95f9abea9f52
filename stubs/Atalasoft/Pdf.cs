// Stand-in for Atalasoft.Imaging.Codec.Pdf (Atalasoft DotImage SDK): writes image pages into a PDF
// through PDFsharp, each page a JPEG image fitted to the page size.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using Atalasoft.Imaging.Codec.Tiff;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace Atalasoft.Imaging.Codec.Pdf
{
    public enum PdfCompressionType { Jpeg = 1 }

    public enum PdfPageSizeMode { FitToPage = 1 }

    /// <summary>An image file to put into the PDF: one page of it, or every page with frame -1.</summary>
    public class PdfImage
    {
        public PdfImage(string fileName, int frame, PdfCompressionType compression)
        {
            FileName = fileName; Frame = frame; Compression = compression;
        }

        public string FileName { get; }
        public int Frame { get; }
        public PdfCompressionType Compression { get; }
    }

    public class PdfImageCollection : IEnumerable
    {
        private readonly List<PdfImage> list = new List<PdfImage>();

        public int Count { get { return list.Count; } }

        public void Add(PdfImage image) { list.Add(image); }

        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>The document's information; the producer given is not kept, as PDFsharp names itself the producer.</summary>
    public class PdfMetadata
    {
        public PdfMetadata(string title, string author, string subject, string keywords, string producer, string creator,
            DateTime creationDate, DateTime modificationDate)
        {
            Title = title; Author = author; Subject = subject; Keywords = keywords; Creator = creator;
            CreationDate = creationDate; ModificationDate = modificationDate;
        }

        public string Title { get; }
        public string Author { get; }
        public string Subject { get; }
        public string Keywords { get; }
        public string Creator { get; }
        public DateTime CreationDate { get; }
        public DateTime ModificationDate { get; }
    }

    public class PdfEncoder
    {
        public int JpegQuality { get; set; } = 80;
        public PdfMetadata Metadata { get; set; }
        public PdfPageSizeMode SizeMode { get; set; } = PdfPageSizeMode.FitToPage;
        /// <summary>The page size in points (1/72 inch).</summary>
        public Size PageSize { get; set; } = new Size(595, 842);

        public void Save(Stream stream, PdfImageCollection images, ProgressEventHandler progress)
        {
            var doc = new PdfDocument();
            if (Metadata != null)
            {
                doc.Info.Title = Metadata.Title; doc.Info.Author = Metadata.Author; doc.Info.Subject = Metadata.Subject;
                doc.Info.Keywords = Metadata.Keywords; doc.Info.Creator = Metadata.Creator;
                doc.Info.CreationDate = Metadata.CreationDate; doc.Info.ModificationDate = Metadata.ModificationDate;
            }
            // each page decodes when its turn comes; the pages of a whole TIFF file come from one reading of it
            var pages = new List<Func<AtalaImage>>();
            foreach (PdfImage image in images)
            {
                string name = image.FileName;
                int frame = image.Frame;
                if (frame < 0)
                    using (var fs = File.OpenRead(name))
                        if (fs.ReadByte() is int b && (b == 'I' || b == 'M'))
                        {
                            var tiff = new TiffFile();
                            tiff.Read(fs);
                            foreach (TiffDirectory dir in tiff.Images) pages.Add(() => new AtalaImage(dir));
                            continue;
                        }
                pages.Add(() => { using (var fs = File.OpenRead(name)) return new AtalaImage(fs, Math.Max(0, frame), null); });
            }
            for (int i = 0; i < pages.Count; i++)
            {
                using (var img = pages[i]()) AddPage(doc, img);
                progress?.Invoke(this, new ProgressEventArgs(i + 1, pages.Count));
            }
            doc.Save(stream, false);
        }

        private void AddPage(PdfDocument doc, AtalaImage img)
        {
            var page = doc.AddPage();
            page.Width = XUnit.FromPoint(PageSize.Width);
            page.Height = XUnit.FromPoint(PageSize.Height);
            using (var jpeg = new MemoryStream(JpegEncoder.Bytes(img, JpegQuality)))
            using (var x = XImage.FromStream(jpeg))
            using (var g = XGraphics.FromPdfPage(page))
            {
                double w = img.Width * 72.0 / img.Resolution.X, h = img.Height * 72.0 / img.Resolution.Y;
                double f = Math.Min(PageSize.Width / w, PageSize.Height / h);
                g.DrawImage(x, (PageSize.Width - w * f) / 2, (PageSize.Height - h * f) / 2, w * f, h * f);
            }
        }
    }
}
