// Stand-in for the SC_MVCam1 camera (continued): what the camera sees and what it writes.
// The document under the camera is the image file that the environment variable SC_CAMERA_IMAGE names (its own DPI
// gives its size), else a table with an A5 page that this stand-in draws itself, with its frame counter and the time.
// Live view and captures show it in the colour mode and turned by the orientation; captures are also cropped
// (auto-crop finds the document, else the selection; book mode takes its region and splits it into two pages), carry
// the save DPI and are written in the format their file extension names.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using SixLabors.ImageSharp.Formats;
using SixLabors.ImageSharp.Formats.Jpeg;
using SixLabors.ImageSharp.Metadata;
using SixLabors.ImageSharp.PixelFormats;

namespace SC_MVCAM1Lib
{
    public partial class SC_MVCam1
    {
        const float TableWidth = 12f, TableHeight = 12f * 1372 / 1832;   // inches; the live picture's shape
        const int LiveWidth = 1832;
        Bitmap document;
        string documentKey;
        int autoBrightness = -1;

        /// <summary>Loads the document when the file SC_CAMERA_IMAGE names, or its time or size, changed; true when
        /// a new document file now lies under the camera.</summary>
        bool LookForDocument()
        {
            string path = Environment.GetEnvironmentVariable("SC_CAMERA_IMAGE");
            FileInfo info = string.IsNullOrEmpty(path) ? null : new FileInfo(path);
            string key = info != null && info.Exists ? path + "|" + info.LastWriteTimeUtc.Ticks + "|" + info.Length : "";
            if (key == documentKey) return false;
            Bitmap loaded = null;
            if (key != "")
            {
                try
                {
                    using (FileStream s = File.OpenRead(path))
                    using (Image img = Image.FromStream(s))
                    {
                        loaded = new Bitmap(img);
                        loaded.SetResolution(img.HorizontalResolution, img.VerticalResolution);
                    }
                }
                catch (Exception) { return false; }   // not readable (yet): look again at the next tick
            }
            bool isNew = documentKey != null && loaded != null;
            lock (gate)
            {
                if (document != null) document.Dispose();
                document = loaded; documentKey = key; autoBrightness = -1;
            }
            Invalidate();
            return isNew;
        }

        SizeF SceneInches()
        {
            lock (gate)
                return document == null ? new SizeF(TableWidth, TableHeight)
                    : new SizeF(document.Width / Math.Max(1f, document.HorizontalResolution), document.Height / Math.Max(1f, document.VerticalResolution));
        }

        float LivePpi() { return LiveWidth / SceneInches().Width; }

        SizeF TurnedSize(float ppi)
        {
            SizeF s = SceneInches();
            return orientation == 1 || orientation == 3 ? new SizeF(s.Height * ppi, s.Width * ppi) : new SizeF(s.Width * ppi, s.Height * ppi);
        }

        void DrawScene(Graphics g, RectangleF area, float ppi)
        {
            g.InterpolationMode = InterpolationMode.HighQualityBilinear;
            Matrix turn = g.Transform;
            g.ScaleTransform(ppi, ppi);
            g.TranslateTransform(-area.X, -area.Y);
            if (document != null) { g.DrawImage(document, new RectangleF(PointF.Empty, SceneInches())); return; }
            g.Clear(Color.FromArgb(70, 70, 70));
            RectangleF page = new RectangleF((TableWidth - 5.83f) / 2, (TableHeight - 8.27f) / 2, 5.83f, 8.27f);
            g.FillRectangle(Brushes.White, page);
            Brush[] colours = { Brushes.Red, Brushes.Green, Brushes.Blue };
            for (int i = 0; i < 3; i++) g.FillRectangle(colours[i], page.X + 0.5f + i * 1.0f, page.Y + 1.7f, 0.8f, 0.8f);
            for (int i = 0; i < 12; i++) g.FillRectangle(Brushes.Gray, page.X + 0.5f, page.Y + 3f + i * 0.4f, i % 4 == 3 ? 2.5f : 4.8f, 0.12f);
            g.Transform = turn;   // text is drawn in pixels: fonts of a fraction of a unit come out wrong
            float x = (page.X + 0.5f - area.X) * ppi, y = (page.Y + 0.5f - area.Y) * ppi;
            using (Font big = new Font(FontFamily.GenericSansSerif, Math.Max(1f, 0.4f * ppi), FontStyle.Bold, GraphicsUnit.Pixel))
            using (Font small = new Font(FontFamily.GenericSansSerif, Math.Max(1f, 0.25f * ppi), GraphicsUnit.Pixel))
            {
                g.DrawString("Camera stand-in", big, Brushes.Black, x, y);
                g.DrawString("Frame " + frames + "   " + DateTime.Now.ToString("HH:mm:ss"), small, Brushes.Black, x, y + 0.6f * ppi);
            }
        }

        /// <summary>The part `area` (inches) of the scene at ppi, turned by the orientation (1 = 90° right, 3 = 90° left;
        /// drawn turned, as libgdiplus's RotateFlip corrupts memory) and in the colour mode (2 grey, 3 black and white).</summary>
        Bitmap Render(RectangleF area, float ppi)
        {
            int w = Math.Max(1, (int)Math.Round(area.Width * ppi)), h = Math.Max(1, (int)Math.Round(area.Height * ppi)), turn = orientation;
            bool turned = turn == 1 || turn == 3;
            Bitmap bmp = new Bitmap(turned ? h : w, turned ? w : h, PixelFormat.Format24bppRgb);
            lock (gate)
                using (Graphics g = Graphics.FromImage(bmp))
                {
                    if (turn == 1) { g.TranslateTransform(h, 0); g.RotateTransform(90); }
                    else if (turn == 3) { g.TranslateTransform(0, w); g.RotateTransform(270); }
                    DrawScene(g, area, ppi);
                }
            if (colorMode == 2 || colorMode == 3) ToGrey(bmp, colorMode == 3);
            return bmp;
        }

        static void ToGrey(Bitmap bmp, bool blackWhite)
        {
            BitmapData d = bmp.LockBits(new Rectangle(Point.Empty, bmp.Size), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);
            byte[] row = new byte[d.Width * 3];
            for (int y = 0; y < d.Height; y++)
            {
                IntPtr p = d.Scan0 + y * d.Stride;
                Marshal.Copy(p, row, 0, row.Length);
                for (int x = 0; x < row.Length; x += 3)
                {
                    int v = (row[x] * 114 + row[x + 1] * 587 + row[x + 2] * 299) / 1000;
                    row[x] = row[x + 1] = row[x + 2] = (byte)(blackWhite ? (v < 128 ? 0 : 255) : v);
                }
                Marshal.Copy(row, 0, p, row.Length);
            }
            bmp.UnlockBits(d);
        }

        Bitmap LivePicture() { return Render(new RectangleF(PointF.Empty, SceneInches()), LivePpi()); }

        Bitmap ViewPicture(Size box)
        {
            SizeF whole = TurnedSize(1f);
            return Render(new RectangleF(PointF.Empty, SceneInches()), Math.Min(box.Width / whole.Width, box.Height / whole.Height));
        }

        /// <summary>Where the document lies (inches): the bounds of what differs from the colour in the scene's corner,
        /// found in a coarse picture; the whole scene when nothing differs.</summary>
        RectangleF ContentInches()
        {
            const float ppi = 20f;
            SizeF s = SceneInches();
            int left = int.MaxValue, top = int.MaxValue, right = -1, bottom = -1;
            using (Bitmap b = new Bitmap((int)(s.Width * ppi), (int)(s.Height * ppi), PixelFormat.Format24bppRgb))
            {
                lock (gate)
                    using (Graphics g = Graphics.FromImage(b)) DrawScene(g, new RectangleF(PointF.Empty, s), ppi);
                Color bg = b.GetPixel(0, 0);
                for (int y = 0; y < b.Height; y++)
                    for (int x = 0; x < b.Width; x++)
                    {
                        Color c = b.GetPixel(x, y);
                        if (Math.Abs(c.R - bg.R) + Math.Abs(c.G - bg.G) + Math.Abs(c.B - bg.B) <= 60) continue;
                        left = Math.Min(left, x); top = Math.Min(top, y); right = Math.Max(right, x); bottom = Math.Max(bottom, y);
                    }
            }
            return right < 0 ? new RectangleF(PointF.Empty, s) : RectangleF.FromLTRB(left / ppi, top / ppi, (right + 1) / ppi, (bottom + 1) / ppi);
        }

        RectangleF CaptureArea()
        {
            SizeF s = SceneInches();
            if (bookmode == 1)
                return RectangleF.FromLTRB(s.Width * region.Left / 1000f, s.Height * region.Top / 1000f, s.Width * region.Right / 1000f, s.Height * region.Bottom / 1000f);
            if (autoCrop > 0) return ContentInches();
            if (selection.Width <= 0 || selection.Height <= 0) return new RectangleF(PointF.Empty, s);
            float k = LivePpi();
            return RectangleF.Intersect(new RectangleF(PointF.Empty, s), new RectangleF(selection.X / k, selection.Y / k, selection.Width / k, selection.Height / k));
        }

        Size CaptureSize()
        {
            SizeF a = CaptureArea().Size;
            Size s = new Size((int)Math.Round(a.Width * dpi), (int)Math.Round(a.Height * dpi));
            return orientation == 1 || orientation == 3 ? new Size(s.Height, s.Width) : s;
        }

        int AutoBrightness()
        {
            if (autoBrightness >= 0) return autoBrightness;
            long sum = 0;
            using (Bitmap b = Render(new RectangleF(PointF.Empty, SceneInches()), 4f))
            {
                for (int y = 0; y < b.Height; y++)
                    for (int x = 0; x < b.Width; x++) sum += (int)(b.GetPixel(x, y).GetBrightness() * 255);
                // a darker scene makes auto brightness settle higher (1 darkest .. 27 brightest)
                return autoBrightness = Math.Max(1, Math.Min(27, 14 + (int)((128 - sum / (b.Width * b.Height)) / 10)));
            }
        }

        void WritePicture(string file)
        {
            using (Bitmap whole = Render(CaptureArea(), dpi))
            {
                Save(whole, file);
                if (bookmode != 1) return;
                string ext = Path.GetExtension(file), stem = file.Substring(0, file.Length - ext.Length);
                int half = whole.Width / 2;
                using (Bitmap left = whole.Clone(new Rectangle(0, 0, half, whole.Height), whole.PixelFormat)) Save(left, stem + "_left" + ext);
                using (Bitmap right = whole.Clone(new Rectangle(half, 0, whole.Width - half, whole.Height), whole.PixelFormat)) Save(right, stem + "_right" + ext);
            }
        }

        /// <summary>Writes bmp in the format of the file's extension, with the save DPI (libgdiplus writes none, so the
        /// encoding goes to ImageSharp) and, for JPEG, the quality of the compression.</summary>
        void Save(Bitmap bmp, string file)
        {
            BitmapData d = bmp.LockBits(new Rectangle(Point.Empty, bmp.Size), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
            byte[] pixels = new byte[d.Width * 3 * d.Height];
            for (int y = 0; y < d.Height; y++) Marshal.Copy(d.Scan0 + y * d.Stride, pixels, y * d.Width * 3, d.Width * 3);
            bmp.UnlockBits(d);
            using (SixLabors.ImageSharp.Image<Bgr24> img = SixLabors.ImageSharp.Image.LoadPixelData<Bgr24>(pixels, d.Width, d.Height))
            using (FileStream s = new FileStream(file, FileMode.Create))
            {
                img.Metadata.ResolutionUnits = PixelResolutionUnit.PixelsPerInch;
                img.Metadata.HorizontalResolution = img.Metadata.VerticalResolution = dpi;
                IImageFormat format = SixLabors.ImageSharp.Configuration.Default.ImageFormatsManager.FindFormatByFileExtension(Path.GetExtension(file).TrimStart('.')) ?? JpegFormat.Instance;
                IImageEncoder encoder = format == JpegFormat.Instance ? new JpegEncoder { Quality = 100 - 5 * compression } : SixLabors.ImageSharp.Configuration.Default.ImageFormatsManager.FindEncoder(format);
                img.Save(s, encoder);
            }
        }
    }
}
