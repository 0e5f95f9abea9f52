// Stand-in for Atalasoft.Imaging.WinControls (Atalasoft DotImage SDK): the viewers (BitmapViewer for
// a System.Drawing bitmap, ImageViewer for an AtalaImage, WorkspaceViewer that also applies commands
// with an undo list) that show an image at a zoom and scroll position, let the user draw a selection
// or look through a magnifier; and ImagePrintDocument, which prints the images its GetImage handler
// supplies, placed as its ScaleMode says.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Windows.Forms;
using Atalasoft.Imaging.ImageProcessing;

namespace Atalasoft.Imaging.WinControls
{
    public enum AutoZoomMode { None = 0, BestFit = 1, BestFitShrinkOnly = 2, FitToWidth = 3, FitToHeight = 4 }

    public enum ScrollBarVisibility { Disabled = 1, Both = 2 }

    public enum MouseToolType { None = 0, Selection = 1, Magnifier = 2 }

    public enum AntialiasDisplayMode { Default = 0, ReductionOnly = 1, AlwaysOn = 2 }

    /// <summary>
    /// None: printed at its size in inches at the top left of the margins; FitToMargins: fitted into the
    /// margins; StretchToFit: stretched over the margins in both directions; Shrink: its size, made smaller
    /// to fit the margins if need be; FillPage: fitted into the whole page.
    /// </summary>
    public enum PrintScaleMode { None = 0, FitToMargins = 1, StretchToFit = 2, Shrink = 3, FillPage = 4 }

    public class Magnifier
    {
        public double Zoom { get; set; } = 2;
        public Size Size { get; set; } = new Size(100, 100);
        public Color BackColor { get; set; } = Color.White;
        public Color BorderColor { get; set; } = Color.Black;
    }

    /// <summary>The rectangle the user drew, in image pixels; empty when nothing is selected.</summary>
    public class RubberbandSelection
    {
        private Rectangle bounds;
        internal Control Owner;

        public Rectangle Bounds { get { return bounds; } set { bounds = value; Owner?.Invalidate(); } }

        public bool Visible { get { return !bounds.IsEmpty; } }

        public void Cancel() { Bounds = Rectangle.Empty; }
    }

    public class UndoCollection
    {
        private readonly Stack<AtalaImage> images = new Stack<AtalaImage>();
        private readonly WorkspaceViewer viewer;

        internal UndoCollection(WorkspaceViewer viewer) { this.viewer = viewer; }

        public int Count { get { return images.Count; } }

        internal void Push(AtalaImage image) { images.Push(image); }

        /// <summary>Puts back the image as it was before the last command.</summary>
        public void Undo()
        {
            if (images.Count > 0) viewer.Images.Current = images.Pop();
        }

        public void Clear()
        {
            while (images.Count > 0) images.Pop()?.Dispose();
        }
    }

    /// <summary>The viewer's scroll position after a change.</summary>
    public class ScrollEventArgs : EventArgs
    {
        public ScrollEventArgs(Point scrollPosition) { ScrollPosition = scrollPosition; }

        public Point ScrollPosition { get; }
    }

    /// <summary>Shows a System.Drawing bitmap at a zoom and scroll position, with the selection and magnifier tools.</summary>
    public class BitmapViewer : Control
    {
        private double zoom = 1;
        private Point scrollPosition;
        private AutoZoomMode autoZoom;
        private MouseToolType mouseTool;
        private RubberbandSelection selection;
        private Point? dragStart;
        private Point? magnifierAt;
        private Bitmap bitmap;

        public BitmapViewer()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            Selection = new RubberbandSelection();
        }

        public event EventHandler MouseToolChanged;

        /// <summary>Raised when ScrollPosition changes.</summary>
        public event EventHandler<ScrollEventArgs> ScrollChanged;

        public Magnifier Magnifier { get; } = new Magnifier();
        /// <summary>Display hint; the image is always drawn smoothed.</summary>
        public AntialiasDisplayMode AntialiasDisplay { get; set; }
        public object DisplayProfile { get; set; }
        public object OutputProfile { get; set; }
        public ScrollBarVisibility ScrollBarStyle { get; set; }

        public Bitmap Image { get { return bitmap; } set { bitmap = value; SourceChanged(); } }

        /// <summary>Where the image's top-left corner is drawn, in control pixels.</summary>
        public Point ScrollPosition
        {
            get { return scrollPosition; }
            set
            {
                if (scrollPosition == value) return;
                scrollPosition = value;
                Invalidate();
                ScrollChanged?.Invoke(this, new ScrollEventArgs(value));
            }
        }

        public double Zoom
        {
            get { return zoom; }
            set { zoom = value > 0 ? value : zoom; Invalidate(); }
        }

        /// <summary>A fitting mode fits the image into the control now and after each change; None keeps the zoom.</summary>
        public AutoZoomMode AutoZoom
        {
            get { return autoZoom; }
            set { autoZoom = value; FitZoom(); }
        }

        /// <summary>Sets AutoZoom: the image is fitted at once in the mode.</summary>
        public void SetZoomMode(AutoZoomMode mode) { AutoZoom = mode; }

        public MouseToolType MouseTool
        {
            get { return mouseTool; }
            set
            {
                if (mouseTool == value) return;
                mouseTool = value;
                MouseToolChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public RubberbandSelection Selection
        {
            get { return selection; }
            set { selection = value; if (value != null) value.Owner = this; Invalidate(); }
        }

        internal virtual Size SourceSize { get { return bitmap?.Size ?? Size.Empty; } }

        internal virtual void DrawSource(Graphics g, Rectangle dest, RectangleF from)
        {
            g.DrawImage(bitmap, dest, from, GraphicsUnit.Pixel);
        }

        internal void SourceChanged()
        {
            FitZoom();
            Invalidate();
        }

        private void FitZoom()
        {
            var size = SourceSize;
            if (autoZoom == AutoZoomMode.None || size.IsEmpty || ClientSize.Width <= 0 || ClientSize.Height <= 0) return;
            double fx = (double)ClientSize.Width / size.Width, fy = (double)ClientSize.Height / size.Height;
            zoom = autoZoom == AutoZoomMode.FitToWidth ? fx : autoZoom == AutoZoomMode.FitToHeight ? fy : Math.Min(fx, fy);
            if (autoZoom == AutoZoomMode.BestFitShrinkOnly) zoom = Math.Min(1, zoom);
            ScrollPosition = new Point((int)Math.Max(0, (ClientSize.Width - size.Width * zoom) / 2), (int)Math.Max(0, (ClientSize.Height - size.Height * zoom) / 2));
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            FitZoom();
        }

        private Point ToImage(Point p)
        {
            return new Point((int)Math.Floor((p.X - ScrollPosition.X) / zoom), (int)Math.Floor((p.Y - ScrollPosition.Y) / zoom));
        }

        private Rectangle ToScreen(Rectangle r)
        {
            return Rectangle.Round(new RectangleF((float)(r.X * zoom + ScrollPosition.X), (float)(r.Y * zoom + ScrollPosition.Y),
                (float)(r.Width * zoom), (float)(r.Height * zoom)));
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left && !SourceSize.IsEmpty)
            {
                if (mouseTool == MouseToolType.Selection) { dragStart = ToImage(e.Location); if (Selection == null) Selection = new RubberbandSelection(); }
                if (mouseTool == MouseToolType.Magnifier) { magnifierAt = e.Location; Invalidate(); }
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (dragStart.HasValue && Selection != null)
            {
                var p = ToImage(e.Location);
                var r = Rectangle.FromLTRB(Math.Min(p.X, dragStart.Value.X), Math.Min(p.Y, dragStart.Value.Y),
                    Math.Max(p.X, dragStart.Value.X), Math.Max(p.Y, dragStart.Value.Y));
                Selection.Bounds = Rectangle.Intersect(r, new Rectangle(Point.Empty, SourceSize));
            }
            if (magnifierAt.HasValue) { magnifierAt = e.Location; Invalidate(); }
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            dragStart = null;
            if (magnifierAt.HasValue) { magnifierAt = null; Invalidate(); }
            base.OnMouseUp(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.Clear(BackColor);
            var size = SourceSize;
            if (size.IsEmpty) return;
            e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear;
            DrawSource(e.Graphics, ToScreen(new Rectangle(Point.Empty, size)), new RectangleF(PointF.Empty, size));
            if (Selection != null && Selection.Visible)
                using (var pen = new Pen(Color.Blue) { DashStyle = DashStyle.Dash })
                    e.Graphics.DrawRectangle(pen, ToScreen(Selection.Bounds));
            if (magnifierAt.HasValue)
            {
                var at = magnifierAt.Value;
                var lens = new Rectangle(at.X - Magnifier.Size.Width / 2, at.Y - Magnifier.Size.Height / 2, Magnifier.Size.Width, Magnifier.Size.Height);
                double scale = zoom * Magnifier.Zoom;
                var centre = ToImage(at);
                var from = new RectangleF((float)(centre.X - lens.Width / scale / 2), (float)(centre.Y - lens.Height / scale / 2),
                    (float)(lens.Width / scale), (float)(lens.Height / scale));
                using (var back = new SolidBrush(Magnifier.BackColor)) e.Graphics.FillRectangle(back, lens);
                DrawSource(e.Graphics, lens, from);
                using (var border = new Pen(Magnifier.BorderColor)) e.Graphics.DrawRectangle(border, lens);
            }
        }
    }

    /// <summary>Shows the current AtalaImage of its image collection.</summary>
    public class ImageViewer : BitmapViewer
    {
        public ImageViewer()
        {
            Images.Changed += (s, e) => SourceChanged();
        }

        public ImageCollection Images { get; } = new ImageCollection();

        public new AtalaImage Image { get { return Images.Current; } set { Images.Current = value; } }

        internal override Size SourceSize { get { return Images.Current?.Size ?? Size.Empty; } }

        internal override void DrawSource(Graphics g, Rectangle dest, RectangleF from)
        {
            g.DrawImage(Images.Current.Bitmap, dest, from, GraphicsUnit.Pixel);
        }
    }

    /// <summary>An image viewer that applies commands to its image and keeps an undo list of them.</summary>
    public class WorkspaceViewer : ImageViewer
    {
        public WorkspaceViewer()
        {
            Undos = new UndoCollection(this);
        }

        public UndoCollection Undos { get; }

        /// <summary>Applies the command to the image; the image before it goes to the undo list.</summary>
        public void ApplyCommand(ImageCommand command) { ApplyCommand(command, ""); }

        public void ApplyCommand(ImageCommand command, string undoName)
        {
            if (Image == null) return;
            var before = Image;
            Image = command.Apply(before).Image;
            Undos.Push(before);
        }
    }

    public class PrintImageEventArgs : EventArgs
    {
        public PrintImageEventArgs(PageSettings pageSettings, int imageIndex)
        {
            PageSettings = pageSettings; ImageIndex = imageIndex;
        }

        public PageSettings PageSettings { get; }
        public int ImageIndex { get; }
        public AtalaImage Image { get; set; }
        public bool HasMorePages { get; set; }
    }

    public delegate void PrintImageEventHandler(object sender, PrintImageEventArgs e);

    /// <summary>Prints one image a page; GetImage supplies page ImageIndex and says whether more follow.</summary>
    public class ImagePrintDocument : PrintDocument
    {
        private int index;

        public event PrintImageEventHandler GetImage;

        public PrintScaleMode ScaleMode { get; set; } = PrintScaleMode.FitToMargins;

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            index = 0;
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            var args = new PrintImageEventArgs(e.PageSettings, index++);
            GetImage?.Invoke(this, args);
            e.HasMorePages = args.HasMorePages;
            if (args.Image == null) return;
            // Placed in points: Mono's printer graphics draws images 100/72 too large in its default unit (1/100 inch).
            var at = Placement(args.Image, args.PageSettings, ScaleMode);
            e.Graphics.PageUnit = GraphicsUnit.Point;
            args.Image.Draw(e.Graphics, Rectangle.Round(new RectangleF(at.X * 0.72f, at.Y * 0.72f, at.Width * 0.72f, at.Height * 0.72f)));
        }

        /// <summary>Where the image goes on the page for the scale mode, in hundredths of an inch.</summary>
        internal static Rectangle Placement(AtalaImage image, PageSettings settings, PrintScaleMode mode)
        {
            var m = settings.Margins;
            var page = settings.Bounds;
            var area = mode == PrintScaleMode.FillPage ? page
                : Rectangle.FromLTRB(page.Left + m.Left, page.Top + m.Top, page.Right - m.Right, page.Bottom - m.Bottom);
            double w = image.Width * 100.0 / image.Resolution.X, h = image.Height * 100.0 / image.Resolution.Y;
            if (mode == PrintScaleMode.StretchToFit) return area;
            if (mode == PrintScaleMode.None) return new Rectangle(area.X, area.Y, (int)w, (int)h);
            double f = Math.Min(area.Width / w, area.Height / h);
            if (mode == PrintScaleMode.Shrink) f = Math.Min(1, f);
            return new Rectangle((int)(area.X + (area.Width - w * f) / 2), (int)(area.Y + (area.Height - h * f) / 2), (int)(w * f), (int)(h * f));
        }
    }
}
