// Stand-in for the camera vendor's live-picture reader (SCLiveView.Class1), which copies the running camera's
// current live frame into a caller's bitmap. Here the camera is the SC_MVCam1 stand-in in the same process: the
// frame is what its live view shows now (SC_MVCam1.CurrentPicture), drawn into the caller's width x height,
// scaled to fit with its shape kept and centred on black. While no camera streams the bitmap stays as it is.
// GetSnapshotBitmap copies the picture of a snapshot handed over in memory: the camera stand-in's picture again.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using SC_MVCAM1Lib;

namespace SCLiveView
{
    public class Class1
    {
        /// <summary>Copies the current live frame into bmp (width x height). The stand-in reads the one frame the
        /// camera stand-in has, so bFlag (true for camera 7750, false for others) changes nothing.</summary>
        public void GetLiveBitmap(Bitmap bmp, int width, int height, bool bFlag)
        {
            using (Bitmap frame = SC_MVCam1.CurrentPicture())
            {
                if (frame == null) return;
                double f = Math.Min((double)width / frame.Width, (double)height / frame.Height);
                int w = (int)Math.Round(frame.Width * f), h = (int)Math.Round(frame.Height * f);
                using (Graphics g = Graphics.FromImage(bmp))
                using (ImageAttributes edges = new ImageAttributes())
                {
                    g.Clear(Color.Black);
                    g.InterpolationMode = InterpolationMode.HighQualityBilinear;
                    edges.SetWrapMode(WrapMode.TileFlipXY);   // no dark fringe blended in at the frame's edges
                    g.DrawImage(frame, new Rectangle((width - w) / 2, (height - h) / 2, w, h), 0, 0, frame.Width, frame.Height, GraphicsUnit.Pixel, edges);
                }
            }
        }

        /// <summary>Copies the snapshot the camera put into the shared memory strMemoryName into bmp (width x height, its
        /// pixel format: 1 bit black and white, 8 bit grey levels for the caller's grey palette, else colour). The camera
        /// stand-in is in this process and has no such memory: the snapshot is what it sees now, stretched to the size.
        /// While no camera streams the bitmap stays as it is.</summary>
        public void GetSnapshotBitmap(Bitmap bmp, string strMemoryName, int width, int height, PixelFormat format)
        {
            using (Bitmap frame = SC_MVCam1.CurrentPicture())
            {
                if (frame == null) return;
                bool indexed = format == PixelFormat.Format1bppIndexed || format == PixelFormat.Format8bppIndexed;
                using (Bitmap colour = indexed ? new Bitmap(width, height, PixelFormat.Format24bppRgb) : null)
                {
                    using (Graphics g = Graphics.FromImage(indexed ? colour : bmp))
                    {
                        g.InterpolationMode = InterpolationMode.HighQualityBilinear;
                        g.DrawImage(frame, 0, 0, width, height);
                    }
                    if (indexed) ToGrey(colour, bmp, format);
                }
            }
        }

        /// <summary>Writes the grey levels of a 24-bit picture into an indexed one: the level itself (8 bit), or white from
        /// the middle grey up (1 bit).</summary>
        static void ToGrey(Bitmap colour, Bitmap bmp, PixelFormat format)
        {
            Rectangle all = new Rectangle(0, 0, colour.Width, colour.Height);
            BitmapData src = colour.LockBits(all, ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
            BitmapData dst = bmp.LockBits(all, ImageLockMode.WriteOnly, format);
            byte[] s = new byte[src.Stride * all.Height], d = new byte[dst.Stride * all.Height];
            Marshal.Copy(src.Scan0, s, 0, s.Length);
            for (int y = 0; y < all.Height; y++)
                for (int x = 0; x < all.Width; x++)
                {
                    int i = y * src.Stride + 3 * x;
                    int grey = (s[i] * 114 + s[i + 1] * 587 + s[i + 2] * 299) / 1000;   // blue, green, red
                    if (format == PixelFormat.Format8bppIndexed) d[y * dst.Stride + x] = (byte)grey;
                    else if (grey >= 128) d[y * dst.Stride + x / 8] |= (byte)(0x80 >> (x % 8));
                }
            Marshal.Copy(d, 0, dst.Scan0, d.Length);
            bmp.UnlockBits(dst);
            colour.UnlockBits(src);
        }
    }
}
