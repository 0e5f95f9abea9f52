// Stand-in for Telerik.WinControls.UI.RadCarousel (Telerik WinForms UI suite): a control that
// lays its items out on an arc, the selected one in front, and selects by click.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Telerik.WinControls.Primitives;

namespace Telerik.WinControls.UI
{
    [Flags]
    public enum Animations { None = 0, Rotate3D = 1, Opacity = 2, Colorize = 4 }

    public class RadCarouselElement : RadElement
    {
        internal int UpdateDepth;
        private readonly Control owner;

        internal RadCarouselElement(Control owner)
        {
            this.owner = owner;
            Children.Add(new FillPrimitive());
        }

        public void BeginUpdate() { UpdateDepth++; }

        public void EndUpdate()
        {
            if (UpdateDepth > 0) UpdateDepth--;
            if (UpdateDepth == 0) owner.Invalidate();
        }
    }

    public class RadCarousel : Control
    {
        private int selectedIndex = -1;
        private readonly List<KeyValuePair<int, Rectangle>> drawn = new List<KeyValuePair<int, Rectangle>>();
        private readonly ToolTip tip = new ToolTip();
        private int tipIndex = -1;

        public RadCarousel()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            Items = new RadItemCollection { Owner = this };
            CarouselElement = new RadCarouselElement(this);
            BackColor = Color.White;
        }

        public event EventHandler SelectedIndexChanged;

        public RadItemCollection Items { get; }
        public RadCarouselElement CarouselElement { get; }
        public int VisibleItemCount { get; set; } = 5;
        public bool VirtualMode { get; set; }
        /// <summary>
        /// AnimationDelay and AnimationFrames are stored but never read in this stub, which redraws
        /// at the new selection at once; Telerik's carousel uses them to animate the items moving
        /// to their new places.
        /// </summary>
        public int AnimationDelay { get; set; } = 20;
        public int AnimationFrames { get; set; } = 30;
        public Animations AnimationsToApply { get; set; } = Animations.Rotate3D | Animations.Opacity;
        public double ItemReflectionPercentage { get; set; }

        /// <summary>A raw index into Items; it is kept while the items are cleared and refilled.</summary>
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                if (value == selectedIndex) return;
                selectedIndex = value;
                Invalidate();
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public RadItem SelectedItem
        {
            get { return selectedIndex >= 0 && selectedIndex < Items.Count ? Items[selectedIndex] : null; }
            set { SelectedIndex = value == null ? -1 : Items.IndexOf(value); }
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Left: case Keys.Right: case Keys.Up: case Keys.Down: return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            int hit = HitTest(e.Location);
            if (hit >= 0 && e.Button == MouseButtons.Left) SelectedIndex = hit;
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            int hit = HitTest(e.Location);
            if (hit != tipIndex)
            {
                tipIndex = hit;
                string text = hit >= 0 ? Items[hit].ToolTipText : "";
                tip.SetToolTip(this, string.IsNullOrEmpty(text) ? null : text);
            }
            base.OnMouseMove(e);
        }

        private int HitTest(Point p)
        {
            for (int i = drawn.Count - 1; i >= 0; i--)
                if (drawn[i].Value.Contains(p)) return drawn[i].Key;
            return -1;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            drawn.Clear();
            if (CarouselElement.UpdateDepth > 0 || Items.Count == 0) return;
            int centre = selectedIndex >= 0 && selectedIndex < Items.Count ? selectedIndex : 0;
            int reach = Math.Max(1, VisibleItemCount / 2);
            var order = new List<int>();
            for (int d = reach; d >= 1; d--) { order.Add(centre - d); order.Add(centre + d); }
            order.Add(centre);
            float cy = Height * 666f / 1106f;
            foreach (int i in order)
            {
                if (i < 0 || i >= Items.Count) continue;
                var item = Items[i] as RadButtonItem;
                // Only visible button items that have an image are drawn and can be hit here; any
                // other item is skipped, whereas Telerik's carousel can show any element as an
                // item.
                if (item == null || item.Visibility != ElementVisibility.Visible || item.Image == null) continue;
                int d = Math.Abs(i - centre);
                // The path keeps the items inside the control: the front item takes at most two fifths of its
                // width and height, and the items behind it are smaller still.
                float scale = Math.Min(1f, 0.4f * Math.Min((float)Width / item.Image.Width, (float)Height / item.Image.Height));
                if ((AnimationsToApply & Animations.Rotate3D) != 0) scale /= 1f + 0.45f * d;
                item.ScaleTransform = new SizeF(scale, scale);
                float w = item.Image.Width * scale, h = item.Image.Height * scale;
                // Places come from a fixed spacing across the width and a fixed lift for each step
                // away from the front, not from a settable path such as the carousel path
                // Telerik's carousel element offers.
                float x = Width / 2f + (i - centre) * Width / (2f * reach + 1f) - w / 2f;
                float y = cy - h / 2f - d * Height * 0.06f;
                var rect = Rectangle.Round(new RectangleF(x, y, w, h));
                float alpha = (AnimationsToApply & Animations.Opacity) != 0 ? 1f - 0.25f * d : 1f;
                DrawImage(e.Graphics, item.Image, rect, alpha, false);
                if (ItemReflectionPercentage > 0)
                {
                    var refl = new Rectangle(rect.X, rect.Bottom, rect.Width, (int)(rect.Height * ItemReflectionPercentage));
                    DrawImage(e.Graphics, item.Image, refl, alpha * 0.3f, true);
                }
                if (item.ShowBorder) e.Graphics.DrawRectangle(Pens.Gray, rect);
                if (item.TextElement.Visibility == ElementVisibility.Visible && item.Text.Length > 0)
                {
                    using (var brush = new SolidBrush(item.ForeColor))
                    using (var format = new StringFormat { Alignment = StringAlignment.Center })
                        e.Graphics.DrawString(item.Text, item.Font ?? Font, brush,
                            new RectangleF(rect.X - 20, rect.Y - 20, rect.Width + 40, 20), format);
                }
                drawn.Add(new KeyValuePair<int, Rectangle>(i, rect));
            }
        }

        private static void DrawImage(Graphics g, Image img, Rectangle rect, float alpha, bool flipped)
        {
            using (var attributes = new ImageAttributes())
            {
                attributes.SetColorMatrix(new ColorMatrix { Matrix33 = Math.Max(0.05f, alpha) });
                var dest = flipped
                    ? new[] { new Point(rect.X, rect.Bottom), new Point(rect.Right, rect.Bottom), new Point(rect.X, rect.Y) }
                    : new[] { rect.Location, new Point(rect.Right, rect.Y), new Point(rect.X, rect.Bottom) };
                var src = new Rectangle(Point.Empty, img.Size);
                if (flipped)
                {
                    int srcH = Math.Min(img.Height, (int)(rect.Height * (double)img.Width / Math.Max(1, rect.Width)));
                    src = new Rectangle(0, img.Height - srcH, img.Width, srcH);
                }
                g.DrawImage(img, dest, src, GraphicsUnit.Pixel, attributes);
            }
        }
    }
}
