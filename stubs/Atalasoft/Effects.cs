// Stand-in for Atalasoft.Imaging.ImageProcessing.Effects and .Filters (Atalasoft DotImage SDK): the
// histogram stretch, auto contrast, auto white balance, blur and drop shadow commands, worked out
// on the image's blue, green, red (and alpha) bytes.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Runtime.InteropServices;

namespace Atalasoft.Imaging.ImageProcessing
{
    /// <summary>The bytes of an image's pixels, and new images made of such bytes.</summary>
    internal static class Pixels
    {
        internal delegate void Work(byte[] px, int stride, int n, int width, int height);

        /// <summary>A copy of the bitmap's bytes in its own format, stride bytes a row.</summary>
        internal static byte[] Read(Bitmap bmp, out int stride)
        {
            var data = bmp.LockBits(new Rectangle(Point.Empty, bmp.Size), ImageLockMode.ReadOnly, bmp.PixelFormat);
            stride = data.Stride;
            var px = new byte[stride * bmp.Height];
            Marshal.Copy(data.Scan0, px, 0, px.Length);
            bmp.UnlockBits(data);
            return px;
        }

        /// <summary>
        /// A new image of the format made of the bytes; they go into a fresh bitmap (libgdiplus draws a 32-bit
        /// bitmap cleared to transparent as empty after its bytes were written through LockBits).
        /// </summary>
        internal static AtalaImage Image(byte[] px, int stride, Size size, PixelFormat format, Dpi dpi)
        {
            using (var fresh = new Bitmap(size.Width, size.Height, AtalaImage.Storage(format)))
            {
                var target = fresh.LockBits(new Rectangle(Point.Empty, size), ImageLockMode.WriteOnly, fresh.PixelFormat);
                for (int y = 0; y < size.Height; y++) Marshal.Copy(px, y * stride, target.Scan0 + y * target.Stride, Math.Min(stride, target.Stride));
                fresh.UnlockBits(target);
                return new AtalaImage(fresh, format, dpi);
            }
        }

        /// <summary>The work changes the source's bytes, which then make a new image.</summary>
        internal static AtalaImage Change(AtalaImage source, Work work)
        {
            int stride;
            var px = Read(source.Bitmap, out stride);
            work(px, stride, source.BytesPerPixel, source.Width, source.Height);
            var changed = Image(px, stride, source.Size, source.PixelFormat, source.Resolution);
            changed.Background = source.Background;
            return changed;
        }

        /// <summary>The grey level (0..255) of the pixel whose blue byte is at the offset.</summary>
        internal static int Luma(byte[] px, int at) { return (px[at] * 29 + px[at + 1] * 150 + px[at + 2] * 77) >> 8; }

        /// <summary>Calls the action with the offset of every pixel's first (blue) byte.</summary>
        internal static void Each(int stride, int n, int width, int height, Action<int> action)
        {
            for (int y = 0; y < height; y++)
                for (int x = 0, at = y * stride; x < width; x++, at += n) action(at);
        }

        /// <summary>Applies one lookup table per channel (blue, green, red) to every pixel.</summary>
        internal static void Map(byte[] px, int stride, int n, int width, int height, byte[][] lut)
        {
            Each(stride, n, width, height, at => { for (int c = 0; c < 3; c++) px[at + c] = lut[c][px[at + c]]; });
        }

        /// <summary>A table sending lo..hi linearly onto outLo..outHi, clamped.</summary>
        internal static byte[] Linear(int lo, int hi, double outLo, double outHi)
        {
            var lut = new byte[256];
            for (int v = 0; v < 256; v++)
            {
                double t = hi > lo ? (v - lo) / (double)(hi - lo) : 0;
                lut[v] = (byte)Math.Max(0, Math.Min(255, Math.Round(outLo + t * (outHi - outLo))));
            }
            return lut;
        }

        /// <summary>Box blur of one channel, kernel width size, in place (rows, then columns).</summary>
        internal static void BoxBlur(byte[] px, int stride, int n, int width, int height, int channel, int size)
        {
            int r = Math.Max(0, size / 2);
            if (r == 0) return;
            var line = new int[Math.Max(width, height)];
            for (int pass = 0; pass < 2; pass++)
            {
                int outer = pass == 0 ? height : width, inner = pass == 0 ? width : height;
                for (int o = 0; o < outer; o++)
                {
                    for (int i = 0; i < inner; i++) line[i] = px[Index(o, i, pass, stride, n) + channel];
                    int sum = 0, count = 0;
                    for (int i = 0; i <= r && i < inner; i++) { sum += line[i]; count++; }
                    for (int i = 0; i < inner; i++)
                    {
                        px[Index(o, i, pass, stride, n) + channel] = (byte)(sum / count);
                        if (i + r + 1 < inner) { sum += line[i + r + 1]; count++; }
                        if (i - r >= 0) { sum -= line[i - r]; count--; }
                    }
                }
            }
        }

        private static int Index(int outer, int inner, int pass, int stride, int n)
        {
            return pass == 0 ? outer * stride + inner * n : inner * stride + outer * n;
        }
    }
}

namespace Atalasoft.Imaging.ImageProcessing.Effects
{
    /// <summary>Stretches the levels: the darkest level goes to low and the brightest to high (fractions of full scale).</summary>
    public class HistogramStretchCommand : ImageCommand
    {
        private readonly double low, high;

        public HistogramStretchCommand(double low, double high) { this.low = low; this.high = high; }

        protected override AtalaImage Run(AtalaImage image)
        {
            return Pixels.Change(image, (px, stride, n, w, h) =>
            {
                int lo = 255, hi = 0;
                Pixels.Each(stride, n, w, h, at =>
                {
                    for (int c = 0; c < 3; c++) { lo = Math.Min(lo, px[at + c]); hi = Math.Max(hi, px[at + c]); }
                });
                var lut = Pixels.Linear(lo, hi, low * 255, high * 255);
                Pixels.Map(px, stride, n, w, h, new[] { lut, lut, lut });
            });
        }
    }

    /// <summary>Spreads the brightness so that 0.5 % of the pixels end up black and 0.5 % white.</summary>
    public class AutoContrastCommand : ImageCommand
    {
        protected override AtalaImage Run(AtalaImage image)
        {
            return Pixels.Change(image, (px, stride, n, w, h) =>
            {
                var counts = new long[256];
                Pixels.Each(stride, n, w, h, at => counts[Pixels.Luma(px, at)]++);
                long clip = (long)w * h / 200, seen = 0;
                int lo = 0, hi = 255;
                while (lo < 255 && (seen += counts[lo]) <= clip) lo++;
                seen = 0;
                while (hi > 0 && (seen += counts[hi]) <= clip) hi--;
                var lut = Pixels.Linear(lo, Math.Max(hi, lo + 1), 0, 255);
                Pixels.Map(px, stride, n, w, h, new[] { lut, lut, lut });
            });
        }
    }

    /// <summary>Grey-world balance: scales each colour channel so its average matches the overall average.</summary>
    public class AutoWhiteBalanceCommand : ImageCommand
    {
        protected override AtalaImage Run(AtalaImage image)
        {
            return Pixels.Change(image, (px, stride, n, w, h) =>
            {
                var sums = new double[3];
                Pixels.Each(stride, n, w, h, at => { for (int c = 0; c < 3; c++) sums[c] += px[at + c]; });
                double grey = sums.Average();
                var luts = sums.Select(s => s > 0 ? Pixels.Linear(0, 255, 0, 255 * grey / s) : Pixels.Linear(0, 255, 0, 255)).ToArray();
                Pixels.Map(px, stride, n, w, h, luts);
            });
        }
    }

    /// <summary>
    /// Casts a shadow of the image's content: the pixels that are not see-through (alpha above 0, or for
    /// an image made blank, not of its fill colour), moved by the offset, softened over about softness
    /// pixels and drawn in the colour. The result is a 32-bit image of the same size with the content over
    /// the shadow (the shadow alone with shadowOnly).
    /// </summary>
    public class DropShadowCommand : ImageCommand
    {
        private readonly Point offset;
        private readonly Color color;
        private readonly double softness;
        private readonly bool shadowOnly;

        public DropShadowCommand(Point offset, Color color, double softness, bool shadowOnly)
        {
            this.offset = offset; this.color = color; this.softness = softness; this.shadowOnly = shadowOnly;
        }

        protected override AtalaImage Run(AtalaImage image)
        {
            int w = image.Width, h = image.Height;
            var key = image.Background;
            var content = new byte[w * h * 4];
            var mask = new byte[w * h];
            int stride, n = image.BytesPerPixel;
            var px = Pixels.Read(image.Bitmap, out stride);
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                {
                    int at = y * stride + x * n, i = y * w + x;
                    byte a = n == 4 ? px[at + 3]
                           : key.HasValue && px[at] == key.Value.B && px[at + 1] == key.Value.G && px[at + 2] == key.Value.R ? (byte)0 : (byte)255;
                    Array.Copy(px, at, content, i * 4, 3);
                    content[i * 4 + 3] = a;
                    mask[i] = a;
                }
            var shadow = new byte[w * h * 4];
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                {
                    int sx = x - offset.X, sy = y - offset.Y;
                    if (sx >= 0 && sy >= 0 && sx < w && sy < h) shadow[(y * w + x) * 4 + 3] = mask[sy * w + sx];
                }
            Pixels.BoxBlur(shadow, w * 4, 4, w, h, 3, (int)Math.Round(softness * 2) + 1);
            var result = new byte[w * h * 4]; // transparent where neither content nor shadow falls
            for (int i = 0; i < result.Length; i += 4)
            {
                double sa = shadow[i + 3] / 255.0 * color.A / 255.0, ca = shadowOnly ? 0 : content[i + 3] / 255.0;
                double a = ca + sa * (1 - ca);
                result[i + 3] = (byte)Math.Round(a * 255);
                if (a <= 0) continue;
                result[i] = (byte)Math.Round((content[i] * ca + color.B * sa * (1 - ca)) / a);
                result[i + 1] = (byte)Math.Round((content[i + 1] * ca + color.G * sa * (1 - ca)) / a);
                result[i + 2] = (byte)Math.Round((content[i + 2] * ca + color.R * sa * (1 - ca)) / a);
            }
            return Pixels.Image(result, w * 4, image.Size, PixelFormat.Pixel32bppBgra, image.Resolution);
        }
    }
}

namespace Atalasoft.Imaging.ImageProcessing.Filters
{
    /// <summary>Box blur with a kernel of the given width in pixels, on every channel.</summary>
    public class BlurCommand : ImageCommand
    {
        private readonly int size;

        public BlurCommand(int size) { this.size = size; }

        protected override AtalaImage Run(AtalaImage image)
        {
            return Pixels.Change(image, (px, stride, n, w, h) =>
            {
                for (int c = 0; c < n; c++) Pixels.BoxBlur(px, stride, n, w, h, c, size);
            });
        }
    }
}
