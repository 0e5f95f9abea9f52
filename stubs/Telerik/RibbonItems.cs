// Stand-in for the ribbon's elements in Telerik.WinControls.UI (Telerik WinForms UI suite): command
// tabs, groups, button groups, the combo box and the gallery. They hold their items and state;
// RadRibbonBar lays them out, draws them and raises their events.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
    /// <summary>A tab header; its ContentPanel is the panel a tab strip would show.</summary>
    public class TabItem : RadItem
    {
        private bool selected;

        public Panel ContentPanel { get; } = new Panel();

        /// <summary>Selecting a tab of a ribbon bar shows its groups and deselects the others.</summary>
        public bool IsSelected
        {
            get { return selected; }
            set
            {
                selected = value;
                if (value && Owner is RadRibbonBar ribbon) ribbon.Select(this as RibbonTab);
                else Changed(true);
            }
        }

        internal void SetSelected(bool value) { selected = value; }
    }

    /// <summary>A command tab of the ribbon bar: its Items are the groups shown while it is selected.</summary>
    public class RibbonTab : TabItem
    {
        public RibbonTab() { Items = new RadItemCollection(this); }

        public RadItemCollection Items { get; }

        /// <summary>The tab's header item (the tab itself).</summary>
        public TabItem Tab { get { return this; } }
    }

    public class CommandTabEventArgs : EventArgs
    {
        public CommandTabEventArgs(RibbonTab commandTab) { CommandTab = commandTab; }

        public RibbonTab CommandTab { get; }
    }

    public delegate void CommandTabEventHandler(object sender, CommandTabEventArgs args);

    /// <summary>A captioned group of items laid out side by side.</summary>
    public class RadRibbonBarGroup : RadItem
    {
        public RadRibbonBarGroup() { Items = new RadItemCollection(this); }

        public RadItemCollection Items { get; }
    }

    /// <summary>Items stacked in a column (Vertical) or a row (Horizontal) inside a group.</summary>
    public class RadRibbonBarButtonGroup : RadItem
    {
        private Orientation orientation = Orientation.Horizontal;

        public RadRibbonBarButtonGroup() { Items = new RadItemCollection(this); }

        public RadItemCollection Items { get; }

        public Orientation Orientation { get { return orientation; } set { orientation = value; Changed(true); } }
    }

    public class RadComboBoxItem : RadItem
    {
        public RadComboBoxItem() { }

        public RadComboBoxItem(string text) { Text = text; }

        public RadComboBoxItem(string text, object value) { Text = text; Value = value; }

        public object Value { get; set; }
    }

    /// <summary>A drop-down list: clicking it lists the items, picking one selects it.</summary>
    public class RadComboBoxElement : RadItem
    {
        private int selectedIndex = -1;

        public RadComboBoxElement() { Items = new RadItemCollection(this); }

        /// <summary>Raised when SelectedIndex changes, by a pick in the list or by code.</summary>
        public event EventHandler SelectedIndexChanged;

        public RadItemCollection Items { get; }

        /// <summary>-1 selects nothing; the text then stays as it is.</summary>
        public int SelectedIndex
        {
            get { return selectedIndex < Items.Count ? selectedIndex : -1; }
            set
            {
                int v = value < 0 || value >= Items.Count ? -1 : value;
                if (v == SelectedIndex) return;
                selectedIndex = v;
                if (v >= 0) Text = Items[v].Text;
                Changed(false);
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public RadItem SelectedItem
        {
            get { return SelectedIndex >= 0 ? Items[selectedIndex] : null; }
            set { SelectedIndex = value == null ? -1 : Items.IndexOf(value); }
        }
    }

    public class RadGalleryItem : RadButtonItem
    {
        public RadGalleryItem() { }

        public RadGalleryItem(string text) { Text = text; }

        public string DescriptionText { get; set; } = "";
    }

    /// <summary>Items in a grid of MaxColumns x MaxRows cells; the arrow beside it lists every item.</summary>
    public class RadGalleryElement : RadItem
    {
        private int maxColumns = 3, maxRows = 1;

        public RadGalleryElement() { Items = new RadItemCollection(this); }

        public RadItemCollection Items { get; }

        public int MaxColumns { get { return maxColumns; } set { maxColumns = value; Changed(true); } }
        public int MaxRows { get { return maxRows; } set { maxRows = value; Changed(true); } }

        /// <summary>The item last picked; picking one also raises its Click.</summary>
        public RadGalleryItem SelectedItem { get; set; }
    }

    /// <summary>The description of an Office 2007 style screen tip.</summary>
    public class RadOffice2007ScreenTipElement : RadElement
    {
        public string Description { get; set; } = "";
        public Type TemplateType { get; set; }
        public Size TipSize { get; set; }
    }
}
