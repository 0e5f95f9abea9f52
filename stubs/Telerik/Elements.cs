// Stand-in for Telerik.WinControls (Telerik WinForms UI suite): the element model (RadElement,
// RadItem, RadItemCollection, RadButtonElement) that the carousel and menus hold and draw.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;

namespace Telerik.WinControls
{
    public enum ElementVisibility { Visible = 0, Hidden = 1, Collapsed = 2 }

    public enum DisplayStyle { None = 0, Text = 1, Image = 2, ImageAndText = 3 }

    /// <summary>A light element: state that its owning control reads when it paints.</summary>
    public class RadElement
    {
        private ElementVisibility visibility;
        private string text = "";
        internal Control Owner;

        public object Tag { get; set; }
        public Font Font { get; set; }
        public Color ForeColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.Transparent;
        public bool Enabled { get; set; } = true;
        public string ToolTipText { get; set; } = "";
        public bool AutoToolTip { get; set; }
        public List<RadElement> Children { get; } = new List<RadElement>();

        public ElementVisibility Visibility
        {
            get { return visibility; }
            set { visibility = value; Invalidate(); }
        }

        public virtual string Text
        {
            get { return text; }
            set { text = value ?? ""; Invalidate(); }
        }

        public void SuspendLayout() { }
        public void ResumeLayout(bool performLayout) { Invalidate(); }
        public void UpdateLayout() { Invalidate(); }
        public void Invalidate() { if (Owner != null) Owner.Invalidate(); }
        public bool Focus() { return Owner != null && Owner.Focus(); }
    }

    public class RadItem : RadElement
    {
        public event EventHandler Click;

        public void PerformClick() { OnClick(EventArgs.Empty); }

        protected virtual void OnClick(EventArgs e) { Click?.Invoke(this, e); }
    }

    /// <summary>An ordered item list; the owner is told of every change so it can repaint.</summary>
    public class RadItemCollection : IEnumerable
    {
        private readonly List<RadItem> list = new List<RadItem>();
        internal Control Owner;

        public RadItemCollection() { }

        public RadItemCollection(RadItemCollection items) { list.AddRange(items.list); }

        public int Count { get { return list.Count; } }

        public RadItem this[int index] { get { return list[index]; } }

        public void Add(RadItem item) { list.Add(item); Changed(item); }

        public void Insert(int index, RadItem item) { list.Insert(index, item); Changed(item); }

        public void AddRange(RadItemCollection items) { foreach (RadItem i in items.list.ToArray()) Add(i); }

        public void AddRange(params RadItem[] items) { foreach (RadItem i in items) Add(i); }

        public void Remove(RadItem item) { list.Remove(item); Changed(null); }

        public void RemoveAt(int index) { list.RemoveAt(index); Changed(null); }

        public void Clear() { list.Clear(); Changed(null); }

        public int IndexOf(RadItem item) { return list.IndexOf(item); }

        public IEnumerator GetEnumerator() { return list.ToArray().GetEnumerator(); }

        private void Changed(RadItem added)
        {
            if (added != null && Owner != null) added.Owner = Owner;
            if (Owner != null) Owner.Invalidate();
        }
    }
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

        public Image Image { get { return image; } set { image = value; Invalidate(); } }
        public ContentAlignment ImageAlignment { get; set; } = ContentAlignment.MiddleCenter;
        public ContentAlignment TextAlignment { get; set; } = ContentAlignment.MiddleCenter;
        public DisplayStyle DisplayStyle { get; set; } = DisplayStyle.ImageAndText;
        public TextImageRelation TextImageRelation { get; set; } = TextImageRelation.Overlay;
        public bool ShowBorder { get; set; } = true;
        public TextRenderingHint TextRenderingHint { get; set; }
        /// <summary>The text part; its Visibility decides whether the text is drawn.</summary>
        public RadElement TextElement { get; } = new RadElement();
        /// <summary>The scale the owner last drew the item at (1 = full size).</summary>
        public SizeF ScaleTransform { get; set; } = new SizeF(1f, 1f);
    }

    public class RadButtonElement : RadButtonItem
    {
    }
}
