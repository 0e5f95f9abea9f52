// Stand-in for Atalasoft DotImage's Canvas, AtalaPen and SolidFill (Atalasoft.Imaging.Drawing in the
// SDK): drawing on an AtalaImage with System.Drawing. They live in Atalasoft.Imaging, which every
// caller imports, because a namespace Atalasoft.Imaging.Drawing would hide System.Drawing from code
// that imports Atalasoft.Imaging and writes Drawing.Point.
using System.Drawing;

namespace Atalasoft.Imaging
{
    public class AtalaPen
    {
        public AtalaPen(Color color) : this(color, 1f) { }

        public AtalaPen(Color color, float width) { Color = color; Width = width; }

        public Color Color { get; set; }
        public float Width { get; set; }
    }

    public class SolidFill
    {
        public SolidFill(Color color) { Color = color; }

        public Color Color { get; set; }
    }

    /// <summary>Draws into the pixels of the image it was made for.</summary>
    public class Canvas
    {
        private readonly AtalaImage image;

        public Canvas(AtalaImage image) { this.image = image; }

        /// <summary>
        /// Fills the rectangle, then outlines it with the pen (either may be Nothing). The Graphics the image
        /// hands out stays the image's: the outline is drawn with one of its own, released at once.
        /// </summary>
        public void DrawRectangle(Rectangle rect, AtalaPen pen, SolidFill fill)
        {
            if (fill != null) image.FillRectangle(rect, fill.Color);
            if (pen != null)
                using (var g = Graphics.FromImage(image.Bitmap))
                using (var p = new Pen(pen.Color, pen.Width))
                    g.DrawRectangle(p, rect.X, rect.Y, rect.Width - 1, rect.Height - 1);
        }
    }
}
