// Stand-in for Telerik.WinControls (Telerik WinForms UI suite): the element model (RadElement,
// RadItem, RadItemCollection, the button and toggle button elements) that the carousel, the menus
// and the ribbon bar hold, lay out and draw. An element keeps its state; the control that owns it
// (directly or through its parents) places it, paints it and raises its mouse events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls
{
    public enum ElementVisibility { Visible = 0, Hidden = 1, Collapsed = 2 }

    public enum DisplayStyle { None = 0, Text = 1, Image = 2, ImageAndText = 3 }

    public enum RadAutoSizeMode { Auto = 0, WrapAroundChildren = 1, FitToAvailableSize = 2 }

    public enum RadFitToSizeMode { FitToParentBounds = 0, FitToParentContent = 1, FitToParentPadding = 2 }

    public enum UseSystemSkinMode { Inherit = 0, YES = 1, NO = 2, YESInheritable = 3 }

    /// <summary>A control that lays out elements: it is told when one changes and places them on demand.</summary>
    internal interface IElementHost
    {
        void ElementChanged(bool layout);
        void EnsureLayout();
    }

    /// <summary>A light element: state that its owning control reads when it lays out and paints.</summary>
    public class RadElement
    {
        private ElementVisibility visibility;
        private string text = "";
        private bool enabled = true;
        private Control owner;
        private Size size, minSize, maxSize;
        private Padding margin, padding;
        private SizeF positionOffset;
        private Font font;
        internal Rectangle Bounds;
        internal RadElement Parent;

        /// <summary>The control that shows the element: its own, or its parent's.</summary>
        internal Control Owner
        {
            get { return owner ?? Parent?.Owner; }
            set { owner = value; }
        }

        public string Name { get; set; } = "";
        public string Class { get; set; } = "";
        public object Tag { get; set; }
        public Color ForeColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.Transparent;
        public string ToolTipText { get; set; } = "";
        public bool AutoToolTip { get; set; }
        public List<RadElement> Children { get; } = new List<RadElement>();
        // Styling and layout hints of the theme engine; the stand-in draws in one fixed style.
        public bool AutoSize { get; set; } = true;
        public RadAutoSizeMode AutoSizeMode { get; set; }
        public RadFitToSizeMode FitToSizeMode { get; set; }
        public bool StretchHorizontally { get; set; } = true;
        public bool StretchVertically { get; set; } = true;
        public bool CanFocus { get; set; }
        public int ZIndex { get; set; }
        public UseSystemSkinMode UseSystemSkin { get; set; }
        public ContentAlignment Alignment { get; set; } = ContentAlignment.MiddleCenter;

        public Font Font { get { return font; } set { font = value; Changed(true); } }
        public Padding Margin { get { return margin; } set { margin = value; Changed(true); } }
        public Padding Padding { get { return padding; } set { padding = value; Changed(true); } }
        /// <summary>Zero in a dimension leaves it free.</summary>
        public Size MinSize { get { return minSize; } set { minSize = value; Changed(true); } }
        public Size MaxSize { get { return maxSize; } set { maxSize = value; Changed(true); } }
        /// <summary>Moves the drawn element by this offset without changing its place in the layout.</summary>
        public SizeF PositionOffset { get { return positionOffset; } set { positionOffset = value; Changed(false); } }

        /// <summary>The size the element was laid out at; a size set here is the size it asks for.</summary>
        public Size Size
        {
            get { (Owner as IElementHost)?.EnsureLayout(); return Bounds.IsEmpty ? size : Bounds.Size; }
            set { size = value; Changed(true); }
        }

        internal Size RequestedSize { get { return size; } }

        /// <summary>The element's bounds in the client coordinates of the control that shows it.</summary>
        public Rectangle ControlBoundingRectangle
        {
            get { (Owner as IElementHost)?.EnsureLayout(); return Bounds; }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; Changed(false); }
        }

        /// <summary>False when the element or one of its parents is disabled.</summary>
        internal bool IsEnabled { get { return enabled && (Parent == null || Parent.IsEnabled); } }

        public ElementVisibility Visibility
        {
            get { return visibility; }
            set { visibility = value; Changed(true); }
        }

        public virtual string Text
        {
            get { return text; }
            set { text = value ?? ""; Changed(true); }
        }

        internal Font EffectiveFont { get { return font ?? Parent?.EffectiveFont ?? Owner?.Font ?? Control.DefaultFont; } }

        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { Invalidate(); }
        public void UpdateLayout() { Invalidate(); }
        public void Invalidate() { Changed(false); }
        public bool Focus() { return Owner != null && Owner.Focus(); }

        /// <summary>Tells the owner to repaint, and to lay out again when the element's space may change.</summary>
        internal void Changed(bool layout)
        {
            var o = Owner;
            if (o is IElementHost host) host.ElementChanged(layout);
            else o?.Invalidate();
        }
    }

    public class RadItem : RadElement
    {
        public event EventHandler Click;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event EventHandler MouseEnter;
        public event EventHandler MouseLeave;

        public void PerformClick() { OnClick(EventArgs.Empty); }

        protected virtual void OnClick(EventArgs e) { Click?.Invoke(this, e); }

        internal void RaiseMouseDown(MouseEventArgs e) { MouseDown?.Invoke(this, e); }
        internal void RaiseMouseUp(MouseEventArgs e) { MouseUp?.Invoke(this, e); }
        internal void RaiseMouseEnter() { MouseEnter?.Invoke(this, EventArgs.Empty); }
        internal void RaiseMouseLeave() { MouseLeave?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>An ordered item list; its owner (a control or a parent element) is told of every change.</summary>
    public class RadItemCollection : IEnumerable
    {
        private readonly List<RadItem> list = new List<RadItem>();
        private readonly RadElement parent;
        internal Control Owner;

        public RadItemCollection() { }

        public RadItemCollection(RadItemCollection items) { list.AddRange(items.list); }

        internal RadItemCollection(RadElement parent) { this.parent = parent; }

        public int Count { get { return list.Count; } }

        public RadItem this[int index] { get { return list[index]; } }

        public void Add(RadItem item) { list.Add(item); Changed(item); }

        public void Insert(int index, RadItem item) { list.Insert(index, item); Changed(item); }

        public void AddRange(RadItemCollection items) { foreach (RadItem i in items.list.ToArray()) Add(i); }

        public void AddRange(params RadItem[] items) { foreach (RadItem i in items) Add(i); }

        public void Remove(RadItem item) { list.Remove(item); Changed(null); }

        public void RemoveAt(int index) { list.RemoveAt(index); Changed(null); }

        public void Clear() { list.Clear(); Changed(null); }

        public bool Contains(RadItem item) { return list.Contains(item); }

        public int IndexOf(RadItem item) { return list.IndexOf(item); }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }

        internal List<RadItem> Items { get { return list; } }

        private void Changed(RadItem added)
        {
            if (added != null)
            {
                if (parent != null) added.Parent = parent;
                if (Owner != null) added.Owner = Owner;
            }
            if (parent != null) parent.Changed(true);
            else if (Owner is IElementHost host) host.ElementChanged(true);
            else Owner?.Invalidate();
        }
    }
}

namespace Telerik.WinControls.Enumerations
{
    public enum ToggleState { Off = 0, On = 1, Indeterminate = 2 }
}

namespace Telerik.WinControls.Primitives
{
    /// <summary>The carousel's background fill; with ShouldPaint off the control's own back colour or image shows.</summary>
    public class FillPrimitive : RadElement
    {
        public bool ShouldPaint { get; set; } = true;
    }
}

namespace Telerik.WinControls.UI
{
    public class RadButtonItem : RadItem
    {
        private Image image;
        private DisplayStyle displayStyle = DisplayStyle.ImageAndText;
        private TextImageRelation relation = TextImageRelation.Overlay;

        public Image Image { get { return image; } set { image = value; Changed(true); } }
        public ContentAlignment ImageAlignment { get; set; } = ContentAlignment.MiddleCenter;
        public ContentAlignment TextAlignment { get; set; } = ContentAlignment.MiddleCenter;
        public StringAlignment StringAlignment { get; set; } = StringAlignment.Center;
        public DisplayStyle DisplayStyle { get { return displayStyle; } set { displayStyle = value; Changed(true); } }
        public TextImageRelation TextImageRelation { get { return relation; } set { relation = value; Changed(true); } }
        public bool ShowBorder { get; set; } = true;
        public TextRenderingHint TextRenderingHint { get; set; }
        /// <summary>The text part; its Visibility decides whether the text is drawn.</summary>
        public RadElement TextElement { get; } = new RadElement();
        /// <summary>The scale the owner last drew the item at (1 = full size).</summary>
        public SizeF ScaleTransform { get; set; } = new SizeF(1f, 1f);
    }

    public class RadButtonElement : RadButtonItem
    {
        public RadButtonElement() { }

        public RadButtonElement(string text) { Text = text; }
    }

    public class StateChangedEventArgs : EventArgs
    {
        public StateChangedEventArgs(ToggleState toggleState) { ToggleState = toggleState; }

        public ToggleState ToggleState { get; }
    }

    public delegate void StateChangedEventHandler(object sender, StateChangedEventArgs args);

    /// <summary>A button that stays pressed: a click turns it on or off.</summary>
    public class RadToggleButtonElement : RadButtonElement
    {
        private ToggleState state;

        /// <summary>Raised on every change of ToggleState, by a click or by code.</summary>
        public event StateChangedEventHandler ToggleStateChanged;

        public ToggleState ToggleState
        {
            get { return state; }
            set
            {
                if (state == value) return;
                state = value;
                Changed(false);
                ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(value));
            }
        }

        protected override void OnClick(EventArgs e)
        {
            ToggleState = state == ToggleState.On ? ToggleState.Off : ToggleState.On;
            base.OnClick(e);
        }
    }
}
