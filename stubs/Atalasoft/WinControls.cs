// Stand-in for Atalasoft.Imaging.WinControls (Atalasoft DotImage SDK): the WorkspaceViewer control
// that shows an image at a zoom, lets the user draw a selection or look through a magnifier, and
// keeps an undo list of the commands applied; and ImagePrintDocument, which prints the images its
// GetImage handler supplies.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Windows.Forms;
using Atalasoft.Imaging.ImageProcessing;

namespace Atalasoft.Imaging.WinControls
{
    public enum AutoZoomMode { None = 0, BestFit = 1 }

    public enum ScrollBarVisibility { Disabled = 1, Both = 2 }

    public enum MouseToolType { None = 0, Selection = 1, Magnifier = 2 }

    public enum AntialiasDisplayMode { ReductionOnly = 1 }

    public enum PrintScaleMode { FitToMargins = 1 }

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

    public class WorkspaceViewer : Control
    {
        private double zoom = 1;
        private AutoZoomMode autoZoom;
        private MouseToolType mouseTool;
        private RubberbandSelection selection;
        private Point? dragStart;
        private Point? magnifierAt;

        public WorkspaceViewer()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            Images.Changed += (s, e) => { if (autoZoom == AutoZoomMode.BestFit) FitZoom(); Invalidate(); };
            Undos = new UndoCollection(this);
            Selection = new RubberbandSelection();
        }

        public event EventHandler MouseToolChanged;

        public ImageCollection Images { get; } = new ImageCollection();
        public UndoCollection Undos { get; }
        public Magnifier Magnifier { get; } = new Magnifier();
        public AntialiasDisplayMode AntialiasDisplay { get; set; }
        public object DisplayProfile { get; set; }
        public object OutputProfile { get; set; }
        public ScrollBarVisibility ScrollBarStyle { get; set; }

        /// <summary>Where the image's top-left corner is drawn, in control pixels.</summary>
        public Point ScrollPosition { get; set; }

        public AtalaImage Image { get { return Images.Current; } set { Images.Current = value; } }

        public double Zoom
        {
            get { return zoom; }
            set { zoom = value > 0 ? value : zoom; Invalidate(); }
        }

        /// <summary>BestFit fits the whole image into the control, now and after each change.</summary>
        public AutoZoomMode AutoZoom
        {
            get { return autoZoom; }
            set { autoZoom = value; if (value == AutoZoomMode.BestFit) FitZoom(); }
        }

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

        /// <summary>Applies the command to the image; the image before it goes to the undo list.</summary>
        public void ApplyCommand(ImageCommand command) { ApplyCommand(command, ""); }

        public void ApplyCommand(ImageCommand command, string undoName)
        {
            if (Image == null) return;
            var before = Image;
            Image = command.Apply(before).Image;
            Undos.Push(before);
        }

        private void FitZoom()
        {
            if (Image == null || ClientSize.Width <= 0 || ClientSize.Height <= 0) return;
            zoom = Math.Min((double)ClientSize.Width / Image.Width, (double)ClientSize.Height / Image.Height);
            ScrollPosition = new Point((int)((ClientSize.Width - Image.Width * zoom) / 2), (int)((ClientSize.Height - Image.Height * zoom) / 2));
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (autoZoom == AutoZoomMode.BestFit) FitZoom();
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
            if (e.Button == MouseButtons.Left && Image != null)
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
                Selection.Bounds = Rectangle.Intersect(r, new Rectangle(Point.Empty, Image.Size));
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
            var image = Image;
            if (image == null) return;
            e.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear;
            image.Draw(e.Graphics, ToScreen(new Rectangle(Point.Empty, image.Size)));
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
                e.Graphics.DrawImage(image.Bitmap, lens, from, GraphicsUnit.Pixel);
                using (var border = new Pen(Magnifier.BorderColor)) e.Graphics.DrawRectangle(border, lens);
            }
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
            var m = args.PageSettings.Margins;
            var page = args.PageSettings.Bounds;
            var area = Rectangle.FromLTRB(page.Left + m.Left, page.Top + m.Top, page.Right - m.Right, page.Bottom - m.Bottom);
            // page units are 1/100 inch
            double w = args.Image.Width * 100.0 / args.Image.Resolution.X, h = args.Image.Height * 100.0 / args.Image.Resolution.Y;
            double f = Math.Min(area.Width / w, area.Height / h);
            args.Image.Draw(e.Graphics, new Rectangle((int)(area.X + (area.Width - w * f) / 2), (int)(area.Y + (area.Height - h * f) / 2), (int)(w * f), (int)(h * f)));
        }
    }
}
