// Stand-in for the camera vendor's live-picture reader (SCLiveView.Class1), which copies the running camera's
// current live frame into a caller's bitmap. Here the camera is the SC_MVCam1 stand-in in the same process: the
// frame is what its live view shows now (SC_MVCam1.CurrentPicture), drawn into the caller's width x height,
// scaled to fit with its shape kept and centred on black. While no camera streams the bitmap stays as it is.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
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
    }
}
