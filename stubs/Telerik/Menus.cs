// Stand-in for Telerik.WinControls.UI's RadContextMenu, RadMenuItem and RadMenuSeparatorItem
// (Telerik WinForms UI suite): menus are shown as WinForms ContextMenuStrips.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
    public class RadMenuItem : RadItem
    {
        public RadMenuItem() { }

        public RadMenuItem(string text) { Text = text; }

        public Image Image { get; set; }
        public bool ShowArrow { get; set; } = true;
        public TextImageRelation TextImageRelation { get; set; } = TextImageRelation.ImageBeforeText;
    }

    public class RadMenuSeparatorItem : RadItem
    {
    }

    public class RadContextMenu : Component
    {
        public RadContextMenu() { }

        public RadContextMenu(IContainer container) { container.Add(this); }

        public RadItemCollection Items { get; } = new RadItemCollection();

        /// <summary>The menu now open, or Nothing.</summary>
        public ContextMenuStrip DropDown { get; private set; }

        /// <summary>Shows the items at a point given in the control's client coordinates.</summary>
        public void Show(Control control, Point point)
        {
            DropDown?.Dispose();
            DropDown = MenuStrips.Build(Items.Items);
            DropDown.Show(control, point);
        }
    }

    internal static class MenuStrips
    {
        /// <summary>A menu of the visible items: separators stay separators, the others raise their Click.</summary>
        internal static ContextMenuStrip Build(IEnumerable<RadItem> items)
        {
            var menu = new ContextMenuStrip();
            foreach (RadItem item in items)
            {
                if (item.Visibility != ElementVisibility.Visible) continue;
                if (item is RadMenuSeparatorItem) { menu.Items.Add(new ToolStripSeparator()); continue; }
                RadItem source = item;
                var image = (item as RadMenuItem)?.Image ?? (item as RadButtonItem)?.Image;
                var menuItem = new ToolStripMenuItem(item.Text, image) { Enabled = item.IsEnabled, ToolTipText = item.ToolTipText };
                menuItem.Click += (s, e) => source.PerformClick();
                menu.Items.Add(menuItem);
            }
            return menu;
        }
    }
}
