// Stand-in for Atalasoft.Imaging.ImageProcessing (Atalasoft DotImage SDK): the resample, crop,
// thumbnail and rotate commands, done with System.Drawing.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using SDInterpolation = System.Drawing.Drawing2D.InterpolationMode;

namespace Atalasoft.Imaging.ImageProcessing
{
    public enum ResampleMethod { Default = 0, BiLinear = 1, BiCubic = 2 }

    public enum InterpolationMode { BiLinear = 1 }

    public class ImageResults
    {
        public ImageResults(AtalaImage image) { Image = image; }
        public AtalaImage Image { get; }
    }

    /// <summary>A command makes a new image from the one it is applied to.</summary>
    public abstract class ImageCommand
    {
        public ImageResults Apply(AtalaImage image) { return new ImageResults(Run(image)); }

        protected abstract AtalaImage Run(AtalaImage image);

        /// <summary>Draws part of the source into a new image of the size, keeping depth and resolution.</summary>
        internal static AtalaImage Redraw(AtalaImage source, Rectangle from, Size size, SDInterpolation mode, Dpi dpi)
        {
            using (var target = new Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height)))
            {
                using (var g = Graphics.FromImage(target))
                {
                    g.InterpolationMode = mode;
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality;
                    g.DrawImage(source.Bitmap, new Rectangle(Point.Empty, target.Size), from, GraphicsUnit.Pixel);
                }
                return new AtalaImage(target, source.PixelFormat, dpi);
            }
        }

        internal static SDInterpolation Mode(ResampleMethod method)
        {
            return method == ResampleMethod.BiCubic ? SDInterpolation.HighQualityBicubic : SDInterpolation.HighQualityBilinear;
        }
    }

    public class ResampleCommand : ImageCommand
    {
        private readonly Rectangle? source;
        private readonly Size size;
        private readonly ResampleMethod method;

        /// <summary>Resamples so the longer side is MaxSize pixels, keeping the proportions.</summary>
        public ResampleCommand() { }

        /// <summary>Resamples to the size.</summary>
        public ResampleCommand(Size size, ResampleMethod method) { this.size = size; this.method = method; }

        /// <summary>Resamples so the longer side is maxSize pixels, keeping the proportions.</summary>
        public ResampleCommand(int maxSize, ResampleMethod method) { MaxSize = maxSize; this.method = method; }

        /// <summary>When above 0, the longer side of the result; the size given is then not used.</summary>
        public int MaxSize { get; set; }

        /// <summary>Resamples the part of the image in the rectangle to the size.</summary>
        public ResampleCommand(Rectangle source, Size size, ResampleMethod method) { this.source = source; this.size = size; this.method = method; }

        protected override AtalaImage Run(AtalaImage image)
        {
            Size target = size;
            if (MaxSize > 0)
            {
                double f = (double)MaxSize / Math.Max(image.Width, image.Height);
                target = new Size((int)Math.Round(image.Width * f), (int)Math.Round(image.Height * f));
            }
            var from = source ?? new Rectangle(Point.Empty, image.Size);
            var dpi = new Dpi(image.Resolution.X * target.Width / from.Width, image.Resolution.Y * target.Height / from.Height);
            return Redraw(image, from, target, Mode(method), dpi);
        }
    }

    public class CropCommand : ImageCommand
    {
        private readonly Rectangle rect;

        public CropCommand(Rectangle rect) { this.rect = rect; }

        protected override AtalaImage Run(AtalaImage image)
        {
            var r = Rectangle.Intersect(rect, new Rectangle(Point.Empty, image.Size));
            return Redraw(image, r, r.Size, SDInterpolation.NearestNeighbor, image.Resolution);
        }
    }

    /// <summary>Makes a thumbnail that fits the size, keeping the proportions.</summary>
    public class Thumbnail
    {
        private readonly Size size;

        public Thumbnail(Size size) { this.size = size; }

        public AtalaImage Create(AtalaImage image)
        {
            double f = Math.Min((double)size.Width / image.Width, (double)size.Height / image.Height);
            var target = new Size(Math.Max(1, (int)Math.Round(image.Width * f)), Math.Max(1, (int)Math.Round(image.Height * f)));
            return ImageCommand.Redraw(image, new Rectangle(Point.Empty, image.Size), target, SDInterpolation.HighQualityBilinear, image.Resolution);
        }
    }
}

namespace Atalasoft.Imaging.ImageProcessing.Transforms
{
    /// <summary>Rotates clockwise by the angle in degrees; the canvas grows to hold the turned image.</summary>
    public class RotateCommand : ImageCommand
    {
        private readonly double angle;
        private readonly Color fill;
        private readonly InterpolationMode interpolation;

        public RotateCommand(double angle) : this(angle, InterpolationMode.BiLinear, Color.White) { }

        public RotateCommand(double angle, InterpolationMode interpolation) : this(angle, interpolation, Color.White) { }

        public RotateCommand(double angle, InterpolationMode interpolation, Color fillColor)
        {
            this.angle = angle; this.interpolation = interpolation; fill = fillColor;
        }

        protected override AtalaImage Run(AtalaImage image)
        {
            double a = ((angle % 360) + 360) % 360;
            if (a % 90 == 0) return Quarter(image, (int)(a / 90));
            double rad = a * Math.PI / 180, cos = Math.Abs(Math.Cos(rad)), sin = Math.Abs(Math.Sin(rad));
            int w = (int)Math.Ceiling(image.Width * cos + image.Height * sin);
            int h = (int)Math.Ceiling(image.Width * sin + image.Height * cos);
            using (var target = new Bitmap(w, h))
            {
                using (var g = Graphics.FromImage(target))
                {
                    g.Clear(fill);
                    g.InterpolationMode = SDInterpolation.HighQualityBilinear;
                    g.TranslateTransform(w / 2f, h / 2f);
                    g.RotateTransform((float)a);
                    g.DrawImage(image.Bitmap, new Rectangle(-image.Width / 2, -image.Height / 2, image.Width, image.Height));
                }
                return new AtalaImage(target, image.PixelFormat, image.Resolution);
            }
        }

        /// <summary>Turns by quarter turns pixel for pixel (System.Drawing's RotateFlip fails here on 24-bit images).</summary>
        private static AtalaImage Quarter(AtalaImage image, int turns)
        {
            int w = image.Width, h = image.Height, n = image.BytesPerPixel, stride;
            bool swap = turns % 2 == 1;
            int tw = swap ? h : w, th = swap ? w : h;
            var from = Pixels.Read(image.Bitmap, out stride);
            var to = new byte[tw * n * th];
            for (int y = 0; y < h; y++)
                for (int x = 0; x < w; x++)
                {
                    int tx = turns == 1 ? h - 1 - y : turns == 2 ? w - 1 - x : turns == 3 ? y : x;
                    int ty = turns == 1 ? x : turns == 2 ? h - 1 - y : turns == 3 ? w - 1 - x : y;
                    Array.Copy(from, y * stride + n * x, to, (ty * tw + tx) * n, n);
                }
            var dpi = swap ? new Dpi(image.Resolution.Y, image.Resolution.X) : image.Resolution;
            return Pixels.Image(to, tw * n, new Size(tw, th), image.PixelFormat, dpi);
        }
    }
}
