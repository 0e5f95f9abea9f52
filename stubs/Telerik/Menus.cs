// Stand-in for Telerik.WinControls.UI's RadContextMenu, RadMenuItem and RadMenuSeparatorItem
// (Telerik WinForms UI suite): the menu is shown as a WinForms ContextMenuStrip.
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
            DropDown = new ContextMenuStrip();
            foreach (RadItem item in Items)
            {
                if (item.Visibility != ElementVisibility.Visible) continue;
                if (item is RadMenuSeparatorItem) { DropDown.Items.Add(new ToolStripSeparator()); continue; }
                RadItem source = item;
                var menuItem = new ToolStripMenuItem(item.Text, (item as RadMenuItem)?.Image) { Enabled = item.Enabled };
                menuItem.Click += (s, e) => source.PerformClick();
                DropDown.Items.Add(menuItem);
            }
            DropDown.Show(control, point);
        }
    }
}
