// Stand-in for Telerik.WinControls.UI.RadRibbonBar (Telerik WinForms UI suite), drawn as a WinForms
// control: a caption row with the start button, the quick access items and the title; a row of
// command tab headers; and, while expanded, the groups of the selected tab with their buttons,
// toggle buttons, button groups, combo boxes and galleries. Clicks, mouse events and tool tips go to
// the elements; the start menu, combo lists and gallery lists open as WinForms drop-down menus.
// Collapsed (Expanded = False) only the two rows show; clicking a tab opens its groups until an item
// is used or the mouse leaves. Themes and the key map are not drawn or handled.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
    public class RadRibbonBar : Control, ISupportInitialize, IElementHost
    {
        private const int TabHeight = 24, ContentHeight = 100, GroupCaption = 17;
        private static readonly Color ContentBack = Color.FromArgb(223, 233, 245), GroupLine = Color.FromArgb(150, 172, 204),
            HotFill = Color.FromArgb(255, 231, 162), HotLine = Color.FromArgb(219, 164, 73), DownFill = Color.FromArgb(255, 189, 105);
        private readonly List<RadElement> hits = new List<RadElement>();
        private readonly Dictionary<RadGalleryElement, GalleryArrow> arrows = new Dictionary<RadGalleryElement, GalleryArrow>();
        private readonly ToolTip tip = new ToolTip();
        private readonly Timer tipDelay = new Timer { Interval = 500 };
        private readonly RadButtonElement startButton;
        private bool layoutDirty = true, expanded = true, popped;
        private int quickAccessHeight = 20;
        private RibbonTab selected;
        private RadElement hover, pressed;
        private Rectangle captionRect, contentRect;
        private ContextMenuStrip openMenu;

        public RadRibbonBar()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw, true);
            SetStyle(ControlStyles.Selectable, false); // keys stay with the form's controls
            TabStop = false;
            CommandTabs = new RadItemCollection { Owner = this };
            StartMenuItems = new RadItemCollection { Owner = this };
            QuickAccessToolBarItems = new RadItemCollection { Owner = this };
            ExitButton = new RadButtonElement("Exit") { Owner = this };
            OptionsButton = new RadButtonElement("Options") { Owner = this };
            RootElement = new RadElement { Owner = this };
            startButton = new RadButtonElement { Owner = this };
            tipDelay.Tick += (s, e) => ShowTip();
        }

        /// <summary>Raised when another command tab is selected, by a click or by code once the bar is shown.</summary>
        public event CommandTabEventHandler CommandTabSelected;

        public RadItemCollection CommandTabs { get; }
        public RadItemCollection StartMenuItems { get; }
        public RadItemCollection QuickAccessToolBarItems { get; }
        /// <summary>The buttons at the foot of the start menu; they do what their Click handlers do.</summary>
        public RadButtonElement ExitButton { get; }
        public RadButtonElement OptionsButton { get; }
        public RadElement RootElement { get; }
        public int StartMenuWidth { get; set; }
        public string ThemeName { get; set; } = "";
        public string ThemeClassName { get; set; } = "";
        /// <summary>Key tips are not offered; the flag is kept.</summary>
        public bool EnableKeyMap { get; set; }
        public bool CollapseRibbonOnTabDoubleClick { get; set; } = true;
        /// <summary>The form's own caption buttons serve; these flags are kept.</summary>
        public bool CloseButton { get; set; } = true;
        public bool MinimizeButton { get; set; } = true;
        public bool MaximizeButton { get; set; } = true;

        private Image startButtonImage;

        public Image StartButtonImage { get { return startButtonImage; } set { startButtonImage = value; Invalidate(); } }

        /// <summary>The height of the caption row that holds the quick access items.</summary>
        public int QuickAccessToolBarHeight
        {
            get { return quickAccessHeight; }
            set { quickAccessHeight = value; FitHeight(); }
        }

        /// <summary>False shows only the caption and the tab headers.</summary>
        public bool Expanded
        {
            get { return expanded; }
            set { expanded = value; popped = false; FitHeight(); }
        }

        public void BeginInit() { }

        public void EndInit() { ElementChanged(true); }

        private int CaptionHeight { get { return Math.Max(quickAccessHeight, 16) + 8; } }

        private int DesiredHeight { get { return CaptionHeight + TabHeight + (expanded || popped ? ContentHeight : 0); } }

        protected override Size DefaultSize { get { return new Size(400, DesiredHeight); } }

        public override Size GetPreferredSize(Size proposedSize) { return new Size(Width, DesiredHeight); }

        /// <summary>The bar decides its own height.</summary>
        protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
        {
            base.SetBoundsCore(x, y, width, DesiredHeight, specified);
        }

        private void FitHeight()
        {
            Height = DesiredHeight;
            ElementChanged(true);
        }

        void IElementHost.ElementChanged(bool layout) { ElementChanged(layout); }

        void IElementHost.EnsureLayout() { EnsureLayout(); }

        private void ElementChanged(bool layout)
        {
            if (layout) layoutDirty = true;
            Invalidate();
        }

        private void EnsureLayout()
        {
            if (layoutDirty) DoLayout();
        }

        protected override void OnSizeChanged(EventArgs e) { layoutDirty = true; base.OnSizeChanged(e); }

        protected override void OnFontChanged(EventArgs e) { layoutDirty = true; base.OnFontChanged(e); }

        protected override void OnTextChanged(EventArgs e) { Invalidate(); base.OnTextChanged(e); }

        /// <summary>Selects the tab (deselecting the others) and shows its groups.</summary>
        internal void Select(RibbonTab tab)
        {
            if (tab == null || !CommandTabs.Contains(tab)) { ElementChanged(true); return; }
            foreach (RadItem item in CommandTabs) (item as TabItem)?.SetSelected(item == tab);
            bool changed = selected != tab;
            selected = tab;
            ElementChanged(true);
            if (changed && IsHandleCreated) CommandTabSelected?.Invoke(this, new CommandTabEventArgs(tab));
        }

        /// <summary>The selected tab among the visible ones: the one chosen last, else the first marked, else the first.</summary>
        private RibbonTab CurrentTab()
        {
            var visible = CommandTabs.Items.OfType<RibbonTab>().Where(t => t.Visibility == ElementVisibility.Visible).ToList();
            if (selected != null && selected.IsSelected && visible.Contains(selected)) return selected;
            selected = visible.FirstOrDefault(t => t.IsSelected) ?? visible.FirstOrDefault();
            if (selected != null) foreach (RadItem item in CommandTabs) (item as TabItem)?.SetSelected(item == selected);
            return selected;
        }

        private static IEnumerable<RadItem> ChildrenOf(RadElement e)
        {
            var items = (e as RibbonTab)?.Items ?? (e as RadRibbonBarGroup)?.Items ?? (e as RadRibbonBarButtonGroup)?.Items
                ?? (e as RadGalleryElement)?.Items;
            return items == null ? Enumerable.Empty<RadItem>() : items.Items;
        }

        private static IEnumerable<RadElement> Tree(RadElement e)
        {
            yield return e;
            foreach (var c in ChildrenOf(e)) foreach (var d in Tree(c)) yield return d;
        }

        /// <summary>The element and all its parents are Visible.</summary>
        private static bool IsShown(RadElement e)
        {
            for (; e != null; e = e.Parent) if (e.Visibility != ElementVisibility.Visible) return false;
            return true;
        }

        private void DoLayout()
        {
            layoutDirty = false;
            hits.Clear();
            foreach (RadItem t in CommandTabs) foreach (var e in Tree(t)) e.Bounds = Rectangle.Empty;
            int cap = CaptionHeight, d = Math.Min(cap + TabHeight - 4, 46);
            startButton.Bounds = new Rectangle(3, 2, d, d);
            int x = startButton.Bounds.Right + 6;
            // Quick access items are always set in the caption row beside the start button in this
            // stub; Telerik's bar can also show them below the ribbon.
            foreach (RadItem item in QuickAccessToolBarItems)
            {
                if (item.Visibility == ElementVisibility.Collapsed) continue;
                var s = Measure(item, cap - 6, true);
                item.Bounds = new Rectangle(x, 3, s.Width, cap - 6);
                hits.Add(item);
                x = item.Bounds.Right + 2;
            }
            captionRect = new Rectangle(x + 4, 0, Math.Max(0, Width - x - 8), cap);
            int tx = startButton.Bounds.Right + 8;
            foreach (RadItem item in CommandTabs)
            {
                if (item.Visibility != ElementVisibility.Visible) continue;
                int w = TextRenderer.MeasureText(item.Text, Font).Width + 20;
                item.Bounds = new Rectangle(tx, cap, w, TabHeight);
                hits.Add(item);
                tx += w + 2;
            }
            hits.Add(startButton);
            contentRect = expanded || popped ? new Rectangle(0, cap + TabHeight, Width, ContentHeight) : Rectangle.Empty;
            var tab = CurrentTab();
            if (contentRect.IsEmpty || tab == null) return;
            int gx = 4, gy = contentRect.Top + 3, gh = ContentHeight - 6, innerH = gh - GroupCaption - 6;
            // Groups are set out left to right at their full size in a content row of fixed
            // height, so on a narrow bar the last ones run past the right edge and are clipped;
            // Telerik's ribbon instead collapses groups as the width shrinks.
            foreach (RadItem group in tab.Items)
            {
                if (group.Visibility == ElementVisibility.Collapsed) continue;
                if (!(group is RadRibbonBarGroup)) { gx = Place(group, gx, gy + 3, innerH, false) + 4; continue; }
                int right = gx + 4;
                foreach (RadItem child in ChildrenOf(group))
                    if (child.Visibility != ElementVisibility.Collapsed) right = Place(child, right, gy + 3, innerH, false) + 2;
                int w = Math.Max(right - gx + 2, TextRenderer.MeasureText(group.Text, group.EffectiveFont).Width + 12);
                w = Math.Max(w, group.MinSize.Width);
                group.Bounds = new Rectangle(gx, gy, w, gh);
                gx += w + 4;
            }
        }

        /// <summary>Places the item at x in a row of the given height; returns the right edge of its margin.</summary>
        private int Place(RadItem item, int x, int top, int height, bool small)
        {
            var m = item.Margin;
            var s = Measure(item, height - m.Vertical, small);
            int h = item is RadButtonItem && !small ? height - m.Vertical : Math.Min(s.Height, height - m.Vertical);
            if (item.MaxSize.Height > 0) h = Math.Min(h, item.MaxSize.Height);
            var r = new Rectangle(x + m.Left, top + m.Top, s.Width, h);
            item.Bounds = r;
            if (item is RadRibbonBarButtonGroup bg)
            {
                int at = bg.Orientation == Orientation.Vertical ? r.Top : r.Left;
                foreach (RadItem c in bg.Items)
                {
                    if (c.Visibility == ElementVisibility.Collapsed) continue;
                    var cm = c.Margin;
                    var cs = Measure(c, h, true);
                    c.Bounds = bg.Orientation == Orientation.Vertical
                        ? new Rectangle(r.Left + cm.Left, at + cm.Top, r.Width - cm.Horizontal, cs.Height)
                        : new Rectangle(at + cm.Left, r.Top + cm.Top, cs.Width, Math.Min(cs.Height, h - cm.Vertical));
                    at = bg.Orientation == Orientation.Vertical ? c.Bounds.Bottom + cm.Bottom : c.Bounds.Right + cm.Right;
                    hits.Add(c);
                }
            }
            else if (item is RadGalleryElement g)
            {
                var cell = GalleryCell(g);
                int cols = Math.Max(1, g.MaxColumns), n = 0;
                foreach (RadItem c in g.Items)
                {
                    if (c.Visibility == ElementVisibility.Collapsed) continue;
                    if (n >= cols * Math.Max(1, g.MaxRows)) break;
                    c.Bounds = new Rectangle(r.Left + n % cols * cell.Width, r.Top + n / cols * cell.Height, cell.Width, cell.Height);
                    hits.Add(c);
                    n++;
                }
                GalleryArrow arrow;
                if (!arrows.TryGetValue(g, out arrow)) arrows[g] = arrow = new GalleryArrow { Gallery = g, Owner = this, Parent = g };
                arrow.Bounds = new Rectangle(r.Right - 14, r.Top, 14, r.Height);
                hits.Add(arrow);
            }
            else hits.Add(item);
            return r.Right + m.Right;
        }

        private Size Measure(RadItem item, int height, bool small)
        {
            Size s;
            if (item is RadRibbonBarButtonGroup bg)
            {
                s = Size.Empty;
                foreach (RadItem c in bg.Items)
                {
                    if (c.Visibility == ElementVisibility.Collapsed) continue;
                    var cs = Measure(c, height, true) + new Size(c.Margin.Horizontal, c.Margin.Vertical);
                    s = bg.Orientation == Orientation.Vertical ? new Size(Math.Max(s.Width, cs.Width), s.Height + cs.Height)
                                                               : new Size(s.Width + cs.Width, Math.Max(s.Height, cs.Height));
                }
            }
            else if (item is RadComboBoxElement cb)
            {
                int w = TextRenderer.MeasureText(cb.Text, cb.EffectiveFont).Width;
                foreach (RadItem c in cb.Items) w = Math.Max(w, TextRenderer.MeasureText(c.Text, cb.EffectiveFont).Width);
                s = new Size(Math.Max(100, w + 30), 22);
            }
            else if (item is RadGalleryElement g)
            {
                var cell = GalleryCell(g);
                s = new Size(Math.Max(1, g.MaxColumns) * cell.Width + 14, Math.Max(1, g.MaxRows) * cell.Height);
            }
            else if (item is RadButtonItem b)
            {
                var p = Parts(b, height, small);
                s = p.Content + new Size(Pad(b).Horizontal, Pad(b).Vertical);
            }
            else s = new Size(TextRenderer.MeasureText(item.Text, item.EffectiveFont).Width + 8, 22);
            var want = item.RequestedSize;
            if (want.Width > 0) s.Width = want.Width;
            if (want.Height > 0) s.Height = want.Height;
            s = new Size(Math.Max(s.Width, item.MinSize.Width), Math.Max(s.Height, item.MinSize.Height));
            if (item.MaxSize.Width > 0) s.Width = Math.Min(s.Width, item.MaxSize.Width);
            if (item.MaxSize.Height > 0) s.Height = Math.Min(s.Height, item.MaxSize.Height);
            return s;
        }

        private Size GalleryCell(RadGalleryElement g)
        {
            var cell = new Size(24, 24);
            foreach (RadItem c in g.Items)
                if (c is RadButtonItem b && c.Visibility != ElementVisibility.Collapsed)
                {
                    var s = Parts(b, 64, false).Content;
                    cell = new Size(Math.Max(cell.Width, s.Width + 6), Math.Max(cell.Height, s.Height + 6));
                }
            return cell;
        }

        private static Padding Pad(RadButtonItem b) { return b.Padding == Padding.Empty ? new Padding(4, 3, 4, 3) : b.Padding; }

        /// <summary>The image and text sizes of a button and how they stand to each other.</summary>
        private struct ButtonParts
        {
            public Size Image, Text;
            public TextImageRelation Relation;

            public bool Vertical { get { return Relation == TextImageRelation.ImageAboveText || Relation == TextImageRelation.TextAboveImage; } }
            public bool Horizontal { get { return Relation == TextImageRelation.ImageBeforeText || Relation == TextImageRelation.TextBeforeImage; } }
            public int Gap { get { return Image.IsEmpty || Text.IsEmpty ? 0 : 3; } }

            public Size Content
            {
                get
                {
                    if (Vertical) return new Size(Math.Max(Image.Width, Text.Width), Image.Height + Gap + Text.Height);
                    if (Horizontal) return new Size(Image.Width + Gap + Text.Width, Math.Max(Image.Height, Text.Height));
                    return new Size(Math.Max(Image.Width, Text.Width), Math.Max(Image.Height, Text.Height));
                }
            }
        }

        private static ButtonParts Parts(RadButtonItem b, int height, bool small)
        {
            var p = new ButtonParts { Relation = b.TextImageRelation };
            if ((b.DisplayStyle & DisplayStyle.Text) != 0 && b.Text.Length > 0) p.Text = TextRenderer.MeasureText(b.Text, b.EffectiveFont);
            if ((b.DisplayStyle & DisplayStyle.Image) != 0 && b.Image != null)
            {
                int room = height - Pad(b).Vertical - (p.Vertical ? p.Text.Height + 3 : 0);
                int cap = Math.Max(8, Math.Min(small ? 16 : 32, room));
                double f = Math.Min(1.0, Math.Min((double)cap / b.Image.Width, (double)cap / b.Image.Height));
                p.Image = new Size(Math.Max(1, (int)(b.Image.Width * f)), Math.Max(1, (int)(b.Image.Height * f)));
            }
            return p;
        }

        private bool IsSmall(RadElement e) { return e.Parent is RadRibbonBarButtonGroup || QuickAccessToolBarItems.Contains(e as RadItem); }

        // ---- painting ----

        protected override void OnPaint(PaintEventArgs e)
        {
            EnsureLayout();
            var g = e.Graphics;
            g.Clear(BackColor);
            var fore = BackColor.GetBrightness() < 0.5f ? Color.White : Color.Black;
            TextRenderer.DrawText(g, Text, Font, captionRect, fore, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            DrawStartButton(g);
            foreach (RadItem item in QuickAccessToolBarItems) if (IsShown(item)) DrawButton(g, item as RadButtonItem, item.Bounds);
            foreach (RadItem item in CommandTabs)
            {
                if (!IsShown(item)) continue;
                var r = item.Bounds;
                bool isSel = item == selected && !contentRect.IsEmpty;
                if (isSel || item == hover)
                    using (var brush = new SolidBrush(isSel ? ContentBack : Color.FromArgb(120, ContentBack)))
                    using (var path = Rounded(new Rectangle(r.X, r.Y + 2, r.Width, r.Height), 3, false)) g.FillPath(brush, path);
                TextRenderer.DrawText(g, item.Text, Font, r, isSel ? Color.Black : fore,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            }
            if (contentRect.IsEmpty || selected == null) return;
            using (var back = new LinearGradientBrush(contentRect, ContentBack, Color.FromArgb(199, 216, 237), LinearGradientMode.Vertical))
                g.FillRectangle(back, contentRect);
            foreach (RadItem group in selected.Items)
            {
                if (!IsShown(group)) continue;
                if (group is RadRibbonBarGroup) DrawGroup(g, group);
                foreach (var el in Tree(group)) if (el != group) DrawElement(g, el);
                if (!(group is RadRibbonBarGroup)) DrawElement(g, group);
            }
        }

        private void DrawStartButton(Graphics g)
        {
            var r = startButton.Bounds;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (var brush = new LinearGradientBrush(r, Color.FromArgb(250, 250, 255), Color.FromArgb(120, 150, 200), LinearGradientMode.Vertical))
                g.FillEllipse(brush, r);
            using (var pen = new Pen(hover == startButton ? HotLine : Color.FromArgb(70, 90, 130))) g.DrawEllipse(pen, r);
            g.SmoothingMode = SmoothingMode.Default;
            if (startButtonImage != null) DrawImage(g, startButtonImage, Fit(startButtonImage.Size, Rectangle.Inflate(r, -6, -6)), true);
        }

        private void DrawGroup(Graphics g, RadItem group)
        {
            var r = group.Bounds;
            using (var path = Rounded(r, 3, true))
            using (var fill = new SolidBrush(Color.FromArgb(60, Color.White)))
            using (var pen = new Pen(GroupLine))
            {
                g.FillPath(fill, path);
                var band = new Rectangle(r.X + 1, r.Bottom - GroupCaption, r.Width - 2, GroupCaption - 1);
                using (var bandBrush = new SolidBrush(Color.FromArgb(193, 211, 235))) g.FillRectangle(bandBrush, band);
                g.DrawPath(pen, path);
                TextRenderer.DrawText(g, group.Text, group.EffectiveFont, band, group.IsEnabled ? Color.FromArgb(21, 66, 139) : SystemColors.GrayText,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            }
        }

        private void DrawElement(Graphics g, RadElement el)
        {
            if (!IsShown(el) || el.Bounds.IsEmpty) return;
            var r = el.Bounds;
            r.Offset((int)el.PositionOffset.Width, (int)el.PositionOffset.Height);
            if (el is RadButtonItem b) DrawButton(g, b, r);
            else if (el is RadComboBoxElement cb)
            {
                g.FillRectangle(cb.IsEnabled ? Brushes.White : SystemBrushes.Control, r);
                using (var pen = new Pen(el == hover ? HotLine : SystemColors.ControlDark)) g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1);
                TextRenderer.DrawText(g, cb.Text, cb.EffectiveFont, new Rectangle(r.X + 3, r.Y, r.Width - 18, r.Height),
                    cb.IsEnabled ? cb.ForeColor : SystemColors.GrayText, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                Arrow(g, new Rectangle(r.Right - 15, r.Y, 15, r.Height));
            }
            else if (el is GalleryArrow)
            {
                if (el == hover) using (var brush = new SolidBrush(HotFill)) g.FillRectangle(brush, r);
                Arrow(g, r);
            }
            else if (el is RadGalleryElement gallery)
            {
                using (var pen = new Pen(GroupLine)) g.DrawRectangle(pen, r.X, r.Y, r.Width - 1, r.Height - 1);
                GalleryArrow arrow;
                if (arrows.TryGetValue(gallery, out arrow)) DrawElement(g, arrow);
            }
        }

        private void DrawButton(Graphics g, RadButtonItem b, Rectangle r)
        {
            if (b == null) return;
            bool on = b is RadToggleButtonElement t && t.ToggleState == ToggleState.On
                || b is RadGalleryItem gi && (gi.Parent as RadGalleryElement)?.SelectedItem == gi;
            bool hot = b == hover && b.IsEnabled, down = hot && b == pressed;
            if (down || on || hot)
                using (var fill = new SolidBrush(down || on ? DownFill : HotFill))
                using (var path = Rounded(r, 3, true))
                {
                    g.FillPath(fill, path);
                    if (b.ShowBorder || on || down) using (var pen = new Pen(HotLine)) g.DrawPath(pen, path);
                }
            var p = Parts(b, r.Height, IsSmall(b));
            var pad = Pad(b);
            var inner = new Rectangle(r.X + pad.Left, r.Y + pad.Top, r.Width - pad.Horizontal, r.Height - pad.Vertical);
            var block = Align(p.Content, inner, p.Horizontal ? b.TextAlignment : ContentAlignment.MiddleCenter);
            Rectangle ir, tr;
            bool textFirst = b.TextImageRelation == TextImageRelation.TextAboveImage || b.TextImageRelation == TextImageRelation.TextBeforeImage;
            if (p.Vertical)
            {
                ir = new Rectangle(block.X + (block.Width - p.Image.Width) / 2, textFirst ? block.Bottom - p.Image.Height : block.Y, p.Image.Width, p.Image.Height);
                tr = new Rectangle(inner.X, textFirst ? block.Y : block.Bottom - p.Text.Height, inner.Width, p.Text.Height);
            }
            else if (p.Horizontal)
            {
                ir = new Rectangle(textFirst ? block.Right - p.Image.Width : block.X, block.Y + (block.Height - p.Image.Height) / 2, p.Image.Width, p.Image.Height);
                tr = new Rectangle(textFirst ? block.X : block.Right - p.Text.Width, block.Y + (block.Height - p.Text.Height) / 2, p.Text.Width, p.Text.Height);
            }
            else
            {
                ir = Align(p.Image, inner, b.ImageAlignment);
                tr = Align(p.Text, inner, b.TextAlignment);
            }
            if (!p.Image.IsEmpty) DrawImage(g, b.Image, ir, b.IsEnabled);
            if (!p.Text.IsEmpty)
                TextRenderer.DrawText(g, b.Text, b.EffectiveFont, tr, b.IsEnabled ? b.ForeColor : SystemColors.GrayText,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPadding);
        }

        private static Rectangle Align(Size s, Rectangle r, ContentAlignment a)
        {
            int x = (a & (ContentAlignment.TopLeft | ContentAlignment.MiddleLeft | ContentAlignment.BottomLeft)) != 0 ? r.X
                  : (a & (ContentAlignment.TopRight | ContentAlignment.MiddleRight | ContentAlignment.BottomRight)) != 0 ? r.Right - s.Width
                  : r.X + (r.Width - s.Width) / 2;
            int y = (a & (ContentAlignment.TopLeft | ContentAlignment.TopCenter | ContentAlignment.TopRight)) != 0 ? r.Y
                  : (a & (ContentAlignment.BottomLeft | ContentAlignment.BottomCenter | ContentAlignment.BottomRight)) != 0 ? r.Bottom - s.Height
                  : r.Y + (r.Height - s.Height) / 2;
            return new Rectangle(x, y, s.Width, s.Height);
        }

        private static Rectangle Fit(Size s, Rectangle r)
        {
            double f = Math.Min(1.0, Math.Min((double)r.Width / Math.Max(1, s.Width), (double)r.Height / Math.Max(1, s.Height)));
            return Align(new Size((int)(s.Width * f), (int)(s.Height * f)), r, ContentAlignment.MiddleCenter);
        }

        private static void DrawImage(Graphics g, Image image, Rectangle r, bool enabled)
        {
            if (enabled) { g.DrawImage(image, r); return; }
            using (var attributes = new ImageAttributes())
            {
                var grey = new ColorMatrix(new[]
                {
                    new[] { .3f, .3f, .3f, 0, 0 }, new[] { .59f, .59f, .59f, 0, 0 }, new[] { .11f, .11f, .11f, 0, 0 },
                    new[] { 0, 0, 0, .5f, 0 }, new[] { 0, 0, 0, 0, 1f }
                });
                attributes.SetColorMatrix(grey);
                g.DrawImage(image, r, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes);
            }
        }

        private static void Arrow(Graphics g, Rectangle r)
        {
            int cx = r.X + r.Width / 2, cy = r.Y + r.Height / 2;
            g.FillPolygon(Brushes.Black, new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 2) });
        }

        private static GraphicsPath Rounded(Rectangle r, int radius, bool closed)
        {
            var path = new GraphicsPath();
            int d = radius * 2;
            path.AddArc(r.X, r.Y, d, d, 180, 90);
            path.AddArc(r.Right - d - 1, r.Y, d, d, 270, 90);
            if (closed)
            {
                path.AddArc(r.Right - d - 1, r.Bottom - d - 1, d, d, 0, 90);
                path.AddArc(r.X, r.Bottom - d - 1, d, d, 90, 90);
            }
            else
            {
                path.AddLine(r.Right - 1, r.Bottom, r.X, r.Bottom);
            }
            path.CloseFigure();
            return path;
        }

        // ---- mouse ----

        private RadElement HitTest(Point p)
        {
            EnsureLayout();
            for (int i = hits.Count - 1; i >= 0; i--)
                if (hits[i].Bounds.Contains(p) && IsShown(hits[i])) return hits[i];
            return null;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            SetHover(HitTest(e.Location));
            base.OnMouseMove(e);
        }

        private void SetHover(RadElement element)
        {
            if (element == hover) return;
            (hover as RadItem)?.RaiseMouseLeave();
            hover = element;
            (hover as RadItem)?.RaiseMouseEnter();
            tip.Hide(this);
            tipDelay.Stop();
            if (!string.IsNullOrEmpty(hover?.ToolTipText)) tipDelay.Start();
            Invalidate();
        }

        /// <summary>Shows the hovered element's tool tip under the mouse, once the mouse rested on it.</summary>
        private void ShowTip()
        {
            tipDelay.Stop();
            if (hover == null || string.IsNullOrEmpty(hover.ToolTipText) || pressed != null) return;
            var at = PointToClient(Cursor.Position);
            tip.Show(hover.ToolTipText, this, at.X, at.Y + 20, 5000);
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            SetHover(null);
            if (popped && (openMenu == null || !openMenu.Visible) && !ClientRectangle.Contains(PointToClient(Cursor.Position))) ClosePopup();
            base.OnMouseLeave(e);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            var hit = HitTest(e.Location);
            pressed = hit;
            tip.Hide(this);
            (hit as RadItem)?.RaiseMouseDown(e);
            if (e.Button == MouseButtons.Left && hit != null && hit.IsEnabled)
            {
                if (hit == startButton) ShowStartMenu();
                else if (hit is RibbonTab tab)
                {
                    if (!expanded && tab == selected) { popped = !popped; FitHeight(); }
                    else
                    {
                        if (!expanded && !popped) { popped = true; FitHeight(); }
                        Select(tab);
                    }
                }
                else if (hit is RadComboBoxElement combo) ShowComboList(combo);
                else if (hit is GalleryArrow arrow) ShowGalleryList(arrow.Gallery);
            }
            Invalidate();
            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            var hit = HitTest(e.Location);
            var was = pressed;
            pressed = null;
            (was as RadItem)?.RaiseMouseUp(e);
            if (e.Button == MouseButtons.Left && was != null && was == hit && was.IsEnabled && was != startButton
                && !(was is RadComboBoxElement) && !(was is GalleryArrow))
            {
                if (was is RadGalleryItem item) ((RadGalleryElement)item.Parent).SelectedItem = item;
                if (!(was is TabItem)) ClosePopup();
                ((RadItem)was).PerformClick();
            }
            Invalidate();
            base.OnMouseUp(e);
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            if (CollapseRibbonOnTabDoubleClick && HitTest(e.Location) is RibbonTab) Expanded = !expanded;
            base.OnMouseDoubleClick(e);
        }

        private void ClosePopup()
        {
            if (!popped) return;
            popped = false;
            FitHeight();
        }

        private void ShowMenu(ContextMenuStrip menu, Point at)
        {
            openMenu?.Dispose();
            openMenu = menu;
            menu.Show(this, at);
        }

        /// <summary>
        /// The start menu is a flat WinForms menu: the start items come first, and the visible
        /// Options and Exit buttons follow a separator as ordinary entries, whereas Telerik's start
        /// menu shows those two as buttons along its bottom edge. Sub-items of a start item are not
        /// shown, because the menu is built from the top-level items only.
        /// </summary>
        private void ShowStartMenu()
        {
            var items = StartMenuItems.Items.ToList();
            var foot = new RadItem[] { OptionsButton, ExitButton }.Where(b => b.Visibility == ElementVisibility.Visible).ToList();
            if (foot.Count > 0 && items.Count > 0) items.Add(new RadMenuSeparatorItem());
            var menu = MenuStrips.Build(items.Concat(foot));
            if (StartMenuWidth > 0) menu.MinimumSize = new Size(StartMenuWidth, 0);
            ShowMenu(menu, new Point(startButton.Bounds.Left, startButton.Bounds.Bottom));
        }

        /// <summary>
        /// The combo box is drawn as a box with its text, and its items open as a menu with the
        /// chosen one checked; it cannot be typed into, unlike Telerik's combo box element, which
        /// has an editable text part in its default style.
        /// </summary>
        private void ShowComboList(RadComboBoxElement combo)
        {
            var menu = new ContextMenuStrip { MinimumSize = new Size(combo.Bounds.Width, 0) };
            for (int i = 0; i < combo.Items.Count; i++)
            {
                int index = i;
                var entry = new ToolStripMenuItem(combo.Items[i].Text) { Checked = i == combo.SelectedIndex, Enabled = combo.Items[i].IsEnabled };
                entry.Click += (s, e) => { combo.SelectedIndex = index; ClosePopup(); };
                menu.Items.Add(entry);
            }
            ShowMenu(menu, new Point(combo.Bounds.Left, combo.Bounds.Bottom));
        }

        /// <summary>
        /// A click on the gallery arrow lists the visible items as a flat menu with the selected
        /// one checked, whereas Telerik's gallery opens a popup grid of its items. The inline
        /// gallery has no scroll buttons, so items past MaxColumns times MaxRows appear only in
        /// this list.
        /// </summary>
        private void ShowGalleryList(RadGalleryElement gallery)
        {
            var menu = new ContextMenuStrip();
            foreach (RadItem item in gallery.Items)
            {
                if (item.Visibility != ElementVisibility.Visible) continue;
                var source = item as RadGalleryItem;
                var entry = new ToolStripMenuItem(item.Text, source?.Image) { Checked = source != null && source == gallery.SelectedItem, Enabled = item.IsEnabled };
                entry.Click += (s, e) => { gallery.SelectedItem = source; ClosePopup(); item.PerformClick(); };
                menu.Items.Add(entry);
            }
            ShowMenu(menu, new Point(gallery.Bounds.Left, gallery.Bounds.Bottom));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { tipDelay.Dispose(); tip.Dispose(); openMenu?.Dispose(); }
            base.Dispose(disposing);
        }

        /// <summary>The arrow beside a gallery that lists all its items.</summary>
        private class GalleryArrow : RadItem
        {
            public RadGalleryElement Gallery;
        }
    }
}
