// Stand-in for Atalasoft.Imaging.WinControls.ThumbnailView (Atalasoft DotImage SDK): a scrolling grid
// of thumbnails with captions. Thumbnails are added from an AtalaImage (kept as given) or from a page
// of an image file (read at once and reduced to ThumbnailSize; a page that can't be read shows
// LoadErrorMessage). Clicks select (Ctrl adds or removes, Shift selects a range); a double click
// raises MouseDoubleClick on the item under the mouse, which the first click has selected.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Atalasoft.Imaging.WinControls
{
    /// <summary>Space around a thumbnail's picture inside its cell.</summary>
    public struct Margin
    {
        public Margin(int left, int top, int right, int bottom) { Left = left; Top = top; Right = right; Bottom = bottom; }

        public int Left { get; set; }
        public int Top { get; set; }
        public int Right { get; set; }
        public int Bottom { get; set; }
    }

    public class Thumbnail
    {
        private AtalaImage image;
        private bool selected;
        internal ThumbnailView Owner;

        public Thumbnail(AtalaImage image, string text) { this.image = image; Text = text; }

        /// <summary>The picture shown; the caller owns it.</summary>
        public AtalaImage Image { get { return image; } set { image = value; Owner?.Invalidate(); } }
        public string Text { get; set; }
        public object Tag { get; set; }

        /// <summary>Setting it adds the thumbnail to the selection or takes it out.</summary>
        public bool Selected
        {
            get { return selected; }
            set
            {
                if (selected == value) return;
                selected = value;
                Owner?.OnSelectionChanged();
            }
        }

        internal void SetSelected(bool value) { selected = value; }
    }

    public class ThumbnailCollection : IEnumerable
    {
        private readonly List<Thumbnail> list = new List<Thumbnail>();
        private readonly ThumbnailView owner;

        internal ThumbnailCollection(ThumbnailView owner) { this.owner = owner; }

        public int Count { get { return list.Count; } }

        public Thumbnail this[int index] { get { return list[index]; } }

        public Thumbnail Add(AtalaImage image, string text) { return Add(new Thumbnail(image, text)); }

        /// <summary>Reads the page (frame) of the file and keeps it reduced to the view's ThumbnailSize.</summary>
        public Thumbnail Add(string fileName, int frame, string text)
        {
            AtalaImage image = null;
            try
            {
                using (var stream = File.OpenRead(fileName))
                using (var page = new AtalaImage(stream, frame, null))
                    image = new ImageProcessing.Thumbnail(owner.ThumbnailSize).Create(page);
            }
            catch (Exception ex) when (ex is IOException || ex is Codec.CodecException || ex is ArgumentException || ex is UnauthorizedAccessException)
            {
                // the page can't be read: the thumbnail has no picture and shows LoadErrorMessage
            }
            return Add(image, text);
        }

        public Thumbnail Add(Thumbnail thumbnail)
        {
            thumbnail.Owner = owner;
            list.Add(thumbnail);
            owner.ItemsChanged(thumbnail.Selected);
            return thumbnail;
        }

        public void Remove(Thumbnail thumbnail) { if (list.Remove(thumbnail)) owner.ItemsChanged(thumbnail.Selected); }

        public void RemoveAt(int index) { Remove(list[index]); }

        public void Clear()
        {
            bool hadSelection = list.Any(t => t.Selected);
            list.Clear();
            owner.ItemsChanged(hadSelection);
        }

        public int IndexOf(Thumbnail thumbnail) { return list.IndexOf(thumbnail); }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }

        internal List<Thumbnail> List { get { return list; } }
    }

    /// <summary>The selected thumbnails, in the order of the view.</summary>
    public class SelectedThumbnailCollection : IEnumerable
    {
        private readonly ThumbnailView owner;

        internal SelectedThumbnailCollection(ThumbnailView owner) { this.owner = owner; }

        private List<Thumbnail> Now { get { return owner.Items.List.Where(t => t.Selected).ToList(); } }

        public int Count { get { return Now.Count; } }

        public Thumbnail this[int index] { get { return Now[index]; } }

        public IEnumerator GetEnumerator() { return Now.GetEnumerator(); }
    }

    public class ThumbnailView : ScrollableControl
    {
        private Size thumbnailSize = new Size(96, 96);
        private Point thumbnailOffset;
        private int spacing = 4, captionLines = 1, anchor = -1;
        private Margin margins = new Margin(4, 4, 4, 4);

        public ThumbnailView()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            Items = new ThumbnailCollection(this);
            SelectedItems = new SelectedThumbnailCollection(this);
            AutoScroll = true;
            BackColor = SystemColors.Window;
        }

        /// <summary>Raised when thumbnails are selected or deselected, by the user or by code.</summary>
        public event EventHandler SelectedIndexChanged;

        public ThumbnailCollection Items { get; }
        public SelectedThumbnailCollection SelectedItems { get; }
        /// <summary>Pages are read when they are added; the flag is kept.</summary>
        public bool Asynchronous { get; set; }
        public bool EnableMouseWheel { get; set; } = true;
        public Color HighlightBackgroundColor { get; set; } = SystemColors.Highlight;
        public Color HighlightTextColor { get; set; } = SystemColors.HighlightText;
        public Color SelectionRectangleBackColor { get; set; } = Color.Transparent;
        public Color SelectionRectangleLineColor { get; set; } = Color.Black;
        public DashStyle SelectionRectangleDashStyle { get; set; }
        public Color DragSelectionColor { get; set; } = Color.Red;
        /// <summary>Drawn behind each thumbnail's picture.</summary>
        public Image ThumbnailBackground { get; set; }
        /// <summary>Shown in place of a page that could not be read.</summary>
        public string LoadErrorMessage { get; set; } = "";

        public Size ThumbnailSize { get { return thumbnailSize; } set { thumbnailSize = value; Relayout(); } }
        /// <summary>Where the first cell starts, from the top-left corner.</summary>
        public Point ThumbnailOffset { get { return thumbnailOffset; } set { thumbnailOffset = value; Relayout(); } }
        /// <summary>The gap between cells.</summary>
        public int Spacing { get { return spacing; } set { spacing = value; Relayout(); } }
        public Margin Margins { get { return margins; } set { margins = value; Relayout(); } }
        /// <summary>Lines of caption under each picture; 0 shows none.</summary>
        public int CaptionLines { get { return captionLines; } set { captionLines = value; Relayout(); } }

        private Size Cell
        {
            get
            {
                return new Size(thumbnailSize.Width + margins.Left + margins.Right,
                    thumbnailSize.Height + margins.Top + margins.Bottom + CaptionHeight);
            }
        }

        private int CaptionHeight { get { return captionLines > 0 ? captionLines * Font.Height + 3 : 0; } }

        private int Columns { get { return Math.Max(1, (ClientSize.Width - thumbnailOffset.X - spacing) / (Cell.Width + spacing)); } }

        /// <summary>The cell of the thumbnail, in content coordinates (before scrolling).</summary>
        private Rectangle CellRect(int index)
        {
            var cell = Cell;
            return new Rectangle(thumbnailOffset.X + spacing + index % Columns * (cell.Width + spacing),
                thumbnailOffset.Y + spacing + index / Columns * (cell.Height + spacing), cell.Width, cell.Height);
        }

        private int HitTest(Point client)
        {
            var p = new Point(client.X - AutoScrollPosition.X, client.Y - AutoScrollPosition.Y);
            for (int i = 0; i < Items.Count; i++) if (CellRect(i).Contains(p)) return i;
            return -1;
        }

        /// <summary>Scrolls until the thumbnail at the index is in view.</summary>
        public void EnsureVisible(int index)
        {
            if (index < 0 || index >= Items.Count) return;
            var r = CellRect(index);
            int top = -AutoScrollPosition.Y;
            if (r.Top < top) AutoScrollPosition = new Point(0, r.Top - spacing);
            else if (r.Bottom > top + ClientSize.Height) AutoScrollPosition = new Point(0, r.Bottom + spacing - ClientSize.Height);
            Invalidate();
        }

        internal void ItemsChanged(bool selectionChanged)
        {
            if (anchor >= Items.Count) anchor = -1;
            Relayout();
            if (selectionChanged) SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        }

        internal void OnSelectionChanged()
        {
            Invalidate();
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        }

        private void Relayout()
        {
            int rows = (Items.Count + Columns - 1) / Columns;
            AutoScrollMinSize = new Size(0, thumbnailOffset.Y + spacing + rows * (Cell.Height + spacing));
            Invalidate();
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); Relayout(); }

        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); Relayout(); }

        /// <summary>Selects exactly the thumbnails for which pick is true; one change event for the whole change.</summary>
        private void SelectWhere(Func<int, bool> pick)
        {
            bool changed = false;
            for (int i = 0; i < Items.Count; i++)
            {
                bool want = pick(i);
                if (Items[i].Selected != want) { Items[i].SetSelected(want); changed = true; }
            }
            if (changed) OnSelectionChanged();
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            int hit = HitTest(e.Location);
            bool ctrl = (ModifierKeys & Keys.Control) != 0, shift = (ModifierKeys & Keys.Shift) != 0;
            if (e.Button == MouseButtons.Left || (e.Button == MouseButtons.Right && hit >= 0 && !Items[hit].Selected))
            {
                if (hit < 0) { if (!ctrl && !shift) SelectWhere(i => false); }
                else if (ctrl) { Items[hit].Selected = !Items[hit].Selected; anchor = hit; }
                else if (shift && anchor >= 0) { int a = Math.Min(anchor, hit), b = Math.Max(anchor, hit); SelectWhere(i => i >= a && i <= b); }
                else { SelectWhere(i => i == hit); anchor = hit; }
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (EnableMouseWheel) base.OnMouseWheel(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(BackColor);
            g.InterpolationMode = InterpolationMode.HighQualityBilinear;
            int captionHeight = CaptionHeight;
            for (int i = 0; i < Items.Count; i++)
            {
                var cell = CellRect(i);
                cell.Offset(AutoScrollPosition);
                if (!cell.IntersectsWith(e.ClipRectangle)) continue;
                var thumb = Items[i];
                if (thumb.Selected) using (var back = new SolidBrush(HighlightBackgroundColor)) g.FillRectangle(back, cell);
                var picture = new Rectangle(cell.X + margins.Left, cell.Y + margins.Top, thumbnailSize.Width, thumbnailSize.Height);
                if (ThumbnailBackground != null) g.DrawImage(ThumbnailBackground, picture);
                if (thumb.Image != null)
                {
                    var image = thumb.Image;
                    double f = Math.Min(1.0, Math.Min((double)picture.Width / image.Width, (double)picture.Height / image.Height));
                    int w = Math.Max(1, (int)(image.Width * f)), h = Math.Max(1, (int)(image.Height * f));
                    image.Draw(g, new Rectangle(picture.X + (picture.Width - w) / 2, picture.Y + (picture.Height - h) / 2, w, h));
                }
                else TextRenderer.DrawText(g, LoadErrorMessage, Font, picture, ForeColor, TextFormatFlags.WordBreak | TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                if (captionHeight > 0 && !string.IsNullOrEmpty(thumb.Text))
                    TextRenderer.DrawText(g, thumb.Text, Font, new Rectangle(cell.X, cell.Bottom - captionHeight, cell.Width, captionHeight),
                        thumb.Selected ? HighlightTextColor : ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.WordBreak);
            }
        }
    }
}
