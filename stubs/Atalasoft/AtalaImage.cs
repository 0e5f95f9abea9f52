// Stand-in for Atalasoft.Imaging.AtalaImage and its companions (Atalasoft DotImage SDK): an image
// held as a 24-bit System.Drawing bitmap (32-bit with alpha for Pixel32bppBgra) that remembers its
// own colour depth (1, 8, 24 or 32 bits), decoded from TIFF (through the TIFF container code), JPEG,
// PNG or BMP. Canvas, AtalaPen and SolidFill draw on it (kept in this namespace: an
// Atalasoft.Imaging.Drawing namespace would hide System.Drawing from code that imports
// Atalasoft.Imaging and writes Drawing.Point).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Atalasoft.Imaging.Codec;
using Atalasoft.Imaging.Codec.Tiff;
using SD = System.Drawing.Imaging;

namespace Atalasoft.Imaging
{
    /// <summary>The members carry the numbers of System.Drawing's formats of the same depth.</summary>
    public enum PixelFormat
    {
        Pixel1bppIndexed = 196865,
        Pixel8bppIndexed = 198659,
        Pixel24bppBgr = 137224,
        Pixel32bppBgra = 2498570
    }

    public struct Dpi
    {
        public Dpi(double x, double y) { X = x; Y = y; }
        public double X { get; set; }
        public double Y { get; set; }
    }

    public class ProgressEventArgs : EventArgs
    {
        public ProgressEventArgs(int current, int total) { Current = current; Total = total; }
        public int Current { get; }
        public int Total { get; }
    }

    public delegate void ProgressEventHandler(object sender, ProgressEventArgs e);

    public class AtalaFileStream : FileStream
    {
        public AtalaFileStream(string path, FileMode mode, FileAccess access) : base(path, mode, access) { }
    }

    public class AtalaImage : IDisposable
    {
        private Bitmap bitmap;

        public AtalaImage(string fileName) : this(File.ReadAllBytes(fileName), 0) { }

        public AtalaImage(Stream stream) : this(stream, 0, null) { }

        public AtalaImage(Stream stream, ProgressEventHandler progress) : this(stream, 0, progress) { }

        /// <summary>Decodes the page (frame) of the stream, e.g. a directory of a TIFF file.</summary>
        public AtalaImage(Stream stream, int frame, ProgressEventHandler progress) : this(ReadAll(stream), frame) { }

        /// <summary>A new image of the size, black, at 96 dpi.</summary>
        public AtalaImage(int width, int height, PixelFormat pixelFormat) : this(width, height, pixelFormat, Color.Black) { Background = null; }

        /// <summary>A new image of the size filled with the colour, at 96 dpi; only a 32-bit image keeps its alpha.</summary>
        public AtalaImage(int width, int height, PixelFormat pixelFormat, Color fill)
        {
            bitmap = new Bitmap(width, height, Storage(pixelFormat));
            using (var g = Graphics.FromImage(bitmap)) g.Clear(pixelFormat == PixelFormat.Pixel32bppBgra ? fill : Color.FromArgb(255, fill));
            bitmap.SetResolution(96, 96);
            PixelFormat = pixelFormat;
            Background = fill;
        }

        internal AtalaImage(Bitmap source, PixelFormat pixelFormat, Dpi resolution)
        {
            bitmap = Copy(source, resolution, pixelFormat);
            PixelFormat = pixelFormat;
        }

        private AtalaImage(byte[] data, int frame)
        {
            PixelFormat format;
            Dpi dpi;
            Take(Decode(data, frame, out format, out dpi), format, dpi);
        }

        /// <summary>Decodes a page of a TIFF file already read.</summary>
        internal AtalaImage(TiffDirectory page)
        {
            PixelFormat format;
            Dpi dpi;
            Take(Decode(page, out format, out dpi), format, dpi);
        }

        private void Take(Bitmap decoded, PixelFormat format, Dpi dpi)
        {
            using (decoded) bitmap = Copy(decoded, dpi, PixelFormat.Pixel24bppBgr);
            PixelFormat = format;
        }

        public PixelFormat PixelFormat { get; private set; }

        /// <summary>The colour the image was created with, if it was made blank; DropShadowCommand treats it as see-through.</summary>
        internal Color? Background { get; set; }
        public int Width { get { return bitmap.Width; } }
        public int Height { get { return bitmap.Height; } }
        public Size Size { get { return bitmap.Size; } }

        public Dpi Resolution
        {
            get { return new Dpi(bitmap.HorizontalResolution, bitmap.VerticalResolution); }
            set { bitmap.SetResolution((float)value.X, (float)value.Y); }
        }

        public int ColorDepth
        {
            get
            {
                switch (PixelFormat)
                {
                    case PixelFormat.Pixel1bppIndexed: return 1;
                    case PixelFormat.Pixel8bppIndexed: return 8;
                    case PixelFormat.Pixel32bppBgra: return 32;
                    default: return 24;
                }
            }
        }

        /// <summary>The pixels this image holds (shared, not a copy): 24-bit RGB, or 32-bit ARGB for Pixel32bppBgra.</summary>
        internal Bitmap Bitmap { get { return bitmap; } }

        /// <summary>Bytes a pixel takes in Bitmap (blue, green, red[, alpha]).</summary>
        internal int BytesPerPixel { get { return bitmap.PixelFormat == SD.PixelFormat.Format32bppArgb ? 4 : 3; } }

        public static AtalaImage FromByteArray(byte[] data, ProgressEventHandler progress) { return new AtalaImage(data, 0); }

        /// <summary>A copy of the bitmap: a 32-bit ARGB bitmap keeps its alpha, other formats become 24-bit.</summary>
        public static AtalaImage FromBitmap(Bitmap bitmap)
        {
            var format = bitmap.PixelFormat == SD.PixelFormat.Format1bppIndexed ? PixelFormat.Pixel1bppIndexed
                       : bitmap.PixelFormat == SD.PixelFormat.Format8bppIndexed && IsGrey(bitmap.Palette) ? PixelFormat.Pixel8bppIndexed
                       : bitmap.PixelFormat == SD.PixelFormat.Format32bppArgb ? PixelFormat.Pixel32bppBgra : PixelFormat.Pixel24bppBgr;
            return new AtalaImage(bitmap, format, new Dpi(bitmap.HorizontalResolution, bitmap.VerticalResolution));
        }

        /// <summary>The copy is always taken, so the image never shares the caller's bitmap.</summary>
        public static AtalaImage FromBitmap(Bitmap bitmap, bool shareBitmap) { return FromBitmap(bitmap); }

        public Bitmap ToBitmap() { return Copy(bitmap, Resolution, PixelFormat); }

        public AtalaImage Clone() { return new AtalaImage(bitmap, PixelFormat, Resolution) { Background = Background }; }

        /// <summary>A copy at another depth: 8 bits become grey, 1 bit black and white.</summary>
        public AtalaImage GetChangedPixelFormat(PixelFormat pixelFormat)
        {
            var copy = new AtalaImage(bitmap, pixelFormat, Resolution);
            if (pixelFormat != PixelFormat.Pixel24bppBgr) Reduce(copy.bitmap, pixelFormat == PixelFormat.Pixel1bppIndexed);
            return copy;
        }

        // The image owns the Graphics it hands out (callers draw with it; one that disposes it gets no new one). It goes with the
        // image, before the bitmap: a Graphics finalized after its bitmap crashes libgdiplus, so the image releases both.
        private Graphics graphics;
        public Graphics GetGraphics()
        {
            if (graphics == null)
            {
                graphics = Graphics.FromImage(bitmap);
                GC.SuppressFinalize(graphics);
                GC.SuppressFinalize(bitmap);
            }
            return graphics;
        }

        ~AtalaImage() { if (graphics != null) Dispose(); }

        public void FillRectangle(Rectangle rect, Color color)
        {
            using (var g = Graphics.FromImage(bitmap))
            using (var brush = new SolidBrush(color))
                g.FillRectangle(brush, rect);
        }

        public void Draw(Graphics g, Rectangle dest)
        {
            g.DrawImage(bitmap, dest, new Rectangle(Point.Empty, bitmap.Size), GraphicsUnit.Pixel);
        }

        public void Save(string fileName, ImageEncoder encoder, ProgressEventHandler progress)
        {
            using (var fs = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite)) encoder.Encode(this, fs);
        }

        public void Save(Stream stream, ImageEncoder encoder, ProgressEventHandler progress) { encoder.Encode(this, stream); }

        public byte[] ToByteArray(ImageEncoder encoder)
        {
            var ms = new MemoryStream();
            encoder.Encode(this, ms);
            return ms.ToArray();
        }

        public void Dispose() { graphics?.Dispose(); graphics = null; bitmap?.Dispose(); }

        /// <summary>Rows of the image reduced to grey (or 1-bit black and white) values 0..255.</summary>
        internal byte[][] GreyRows()
        {
            int stride, n = BytesPerPixel;
            var px = ImageProcessing.Pixels.Read(bitmap, out stride);
            var rows = new byte[Height][];
            for (int y = 0; y < Height; y++)
            {
                rows[y] = new byte[Width];
                for (int x = 0; x < Width; x++) rows[y][x] = (byte)ImageProcessing.Pixels.Luma(px, y * stride + n * x);
            }
            return rows;
        }

        private static byte[] ReadAll(Stream stream)
        {
            var ms = new MemoryStream();
            stream.CopyTo(ms);
            return ms.ToArray();
        }

        private static Bitmap Decode(byte[] data, int frame, out PixelFormat format, out Dpi dpi)
        {
            if (data.Length > 4 && ((data[0] == 'I' && data[1] == 'I') || (data[0] == 'M' && data[1] == 'M')))
            {
                var file = new TiffFile();
                file.Read(new MemoryStream(data), frame);
                return Decode(file.Images[0], out format, out dpi);
            }
            try
            {
                var image = new Bitmap(new MemoryStream(data));
                var pf = image.PixelFormat;
                format = pf == SD.PixelFormat.Format1bppIndexed ? PixelFormat.Pixel1bppIndexed
                       : pf == SD.PixelFormat.Format8bppIndexed && IsGrey(image.Palette) ? PixelFormat.Pixel8bppIndexed
                       : PixelFormat.Pixel24bppBgr;
                dpi = new Dpi(image.HorizontalResolution, image.VerticalResolution);
                return image;
            }
            catch (ArgumentException ex)
            {
                throw new CodecException("The image format is not supported: " + ex.Message);
            }
        }

        /// <summary>A TIFF page: its JPEG stream as it stands, else the page alone in a file of its own, read by System.Drawing.</summary>
        private static Bitmap Decode(TiffDirectory dir, out PixelFormat format, out Dpi dpi)
        {
            long spp = dir.Tags.Value(277, 1), bits = dir.Tags.Value(258, 1), photometric = dir.Tags.Value(262, 1);
            format = spp >= 3 || photometric == 3 ? PixelFormat.Pixel24bppBgr
                   : bits == 1 ? PixelFormat.Pixel1bppIndexed : PixelFormat.Pixel8bppIndexed;
            Bitmap bmp;
            if (dir.Tags.Value(259, 1) == 7 && dir.Blocks.Count == 1 && dir.Blocks[0].Length > 2 && dir.Blocks[0][0] == 0xFF && dir.Blocks[0][1] == 0xD8)
                bmp = new Bitmap(new MemoryStream(dir.Blocks[0]));
            else
            {
                var single = new MemoryStream();
                var file = new TiffFile();
                file.Images.Add(dir);
                file.Save(single);
                bmp = new Bitmap(single);
            }
            dpi = new Dpi(Rational(dir, 282, bmp.HorizontalResolution), Rational(dir, 283, bmp.VerticalResolution));
            if (dir.Tags.Value(296, 2) == 3) dpi = new Dpi(dpi.X * 2.54, dpi.Y * 2.54);
            return bmp;
        }

        private static double Rational(TiffDirectory dir, int id, double fallback)
        {
            var tag = dir.Tags.Find(id);
            if (tag == null || tag.TypeCode != 5) return fallback;
            double num = BitConverter.ToUInt32(tag.Raw, 0), den = BitConverter.ToUInt32(tag.Raw, 4);
            return den == 0 || num == 0 ? fallback : num / den;
        }

        private static bool IsGrey(ColorPalette palette)
        {
            foreach (var c in palette.Entries) if (c.R != c.G || c.G != c.B) return false;
            return true;
        }

        internal static SD.PixelFormat Storage(PixelFormat format)
        {
            return format == PixelFormat.Pixel32bppBgra ? SD.PixelFormat.Format32bppArgb : SD.PixelFormat.Format24bppRgb;
        }

        /// <summary>A copy in the storage of the format: 32-bit ARGB keeps alpha, 24-bit is drawn over white.</summary>
        internal static Bitmap Copy(Image source, Dpi dpi, PixelFormat format)
        {
            var copy = new Bitmap(source.Width, source.Height, Storage(format));
            copy.SetResolution(dpi.X > 0 ? (float)dpi.X : 96f, dpi.Y > 0 ? (float)dpi.Y : 96f);
            using (var g = Graphics.FromImage(copy))
            {
                g.Clear(format == PixelFormat.Pixel32bppBgra ? Color.Transparent : Color.White);
                g.DrawImage(source, new Rectangle(0, 0, source.Width, source.Height), 0, 0, source.Width, source.Height, GraphicsUnit.Pixel);
            }
            return copy;
        }

        private static void Reduce(Bitmap bmp, bool bilevel)
        {
            var data = bmp.LockBits(new Rectangle(Point.Empty, bmp.Size), ImageLockMode.ReadWrite, SD.PixelFormat.Format24bppRgb);
            var line = new byte[data.Stride];
            for (int y = 0; y < bmp.Height; y++)
            {
                IntPtr at = data.Scan0 + y * data.Stride;
                System.Runtime.InteropServices.Marshal.Copy(at, line, 0, data.Stride);
                for (int x = 0; x < bmp.Width; x++)
                {
                    int v = ImageProcessing.Pixels.Luma(line, 3 * x);
                    if (bilevel) v = v < 128 ? 0 : 255;
                    line[3 * x] = line[3 * x + 1] = line[3 * x + 2] = (byte)v;
                }
                System.Runtime.InteropServices.Marshal.Copy(line, 0, at, data.Stride);
            }
            bmp.UnlockBits(data);
        }
    }

    /// <summary>Images of a workspace or viewer; one of them is the current image.</summary>
    public class ImageCollection : IEnumerable
    {
        private readonly List<AtalaImage> list = new List<AtalaImage>();
        internal event EventHandler Changed;

        public int Count { get { return list.Count; } }

        public AtalaImage this[int index]
        {
            get { return list[index]; }
            set { list[index] = value; Changed?.Invoke(this, EventArgs.Empty); }
        }

        public void Add(AtalaImage image) { list.Add(image); Changed?.Invoke(this, EventArgs.Empty); }

        public void Clear() { list.Clear(); Changed?.Invoke(this, EventArgs.Empty); }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }

        internal AtalaImage Current
        {
            get { return list.Count > 0 ? list[0] : null; }
            set { if (list.Count == 0) Add(value); else this[0] = value; }
        }
    }

    /// <summary>Holds images and applies commands to the current one.</summary>
    public class Workspace : IDisposable
    {
        public ImageCollection Images { get; } = new ImageCollection();

        public AtalaImage Image { get { return Images.Current; } set { Images.Current = value; } }

        public void ApplyCommand(ImageProcessing.ImageCommand command) { Image = command.Apply(Image).Image; }

        public void Dispose() { Images.Clear(); }
    }
}
