// Stand-in for LogicNP's FileView shell control (LogicNP.FileViewControl): a ListView of one folder's subfolders
// and files read from the file system, as large icons, list, details, or thumbnails of picture files drawn with
// System.Drawing; its string table, its background menu, renaming on disk, opening items, and the events the
// programs handle. Like the shell's list, it follows its folder: a change there is read again on the UI thread.
// Only the members the programs use; item paths are this machine's full paths.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace LogicNP.FileViewControl
{
    /// <summary>
    /// The four styles here are the only ones this stub offers, and Thumbnail reads real images
    /// only for picture files.
    /// </summary>
    public enum ViewStyles { Large_Icons, List, Details, Thumbnail }

    public class ListItem : ListViewItem
    {
        readonly bool folder;

        internal ListItem(FileSystemInfo info) : base(info.Name)
        {
            Path = info.FullName;
            folder = info is DirectoryInfo;
        }

        public string Path { get; internal set; }

        public bool IsFolder() { return folder; }
    }

    public class FileViewEventArgs : EventArgs
    {
        public FileViewEventArgs(ListItem item) { Item = item; }
        public ListItem Item { get; }
    }

    public class FileViewCancelEventArgs : FileViewEventArgs
    {
        public FileViewCancelEventArgs(ListItem item) : base(item) { }
        public bool Cancel { get; set; }
    }

    public class GetInfoTipEventArgs : FileViewEventArgs
    {
        public GetInfoTipEventArgs(ListItem item) : base(item) { }
    }

    // Raised after the item was renamed on disk: Item still holds the old path, Label is the new name.
    public class ItemLabelEditEventArgs : FileViewEventArgs
    {
        public ItemLabelEditEventArgs(ListItem item, string label) : base(item) { Label = label; }
        public string Label { get; }
    }

    // The control's own texts: column heads, background menu, type names. An empty text falls back to English.
    public class StringResourceManager
    {
        public const int STR_ARRANGEICONS = 0, STR_ASWEBSITE = 1, STR_AUTOARRANGE = 2, STR_COLUMNNAME_DATEMODIFIED = 3,
            STR_COLUMNNAME_NAME = 4, STR_COLUMNNAME_SIZE = 5, STR_COLUMNNAME_TYPE = 6, STR_DATE = 7, STR_DETAILS = 8,
            STR_FOLDER = 9, STR_LARGEICONS = 10, STR_LINEUPICONS = 11, STR_LIST = 12, STR_NAME = 13, STR_NEW = 14,
            STR_NEWFOLDER = 15, STR_PASTE = 16, STR_PASTESHORTCUT = 17, STR_PROPERTIES = 18, STR_REFRESH = 19,
            STR_SHORTCUT = 20, STR_SHOWINGROUPS = 21, STR_SIZE = 22, STR_SMALLICONS = 23, STR_THUMBNAILS = 24,
            STR_TILES = 25, STR_TYPE = 26, STR_VIEW = 27;

        static readonly string[] English = { "Arrange Icons By", "As Web Site", "Auto Arrange", "Date Modified", "Name",
            "Size", "Type", "Date", "Details", "Folder", "Large Icons", "Line Up Icons", "List", "Name", "New",
            "New Folder", "Paste", "Paste Shortcut", "Properties", "Refresh", "Shortcut", "Show in Groups", "Size",
            "Small Icons", "Thumbnails", "Tiles", "Type", "View" };

        readonly string[] texts = new string[English.Length];

        public string this[int id]
        {
            get { return string.IsNullOrEmpty(texts[id]) ? English[id] : texts[id]; }
            set { texts[id] = value; }
        }
    }

    public class FileView : ListView
    {
        readonly ImageList small = Icons(16, 16), large = Icons(32, 32), thumbs = Icons(96, 96);
        readonly Timer hover = new Timer();
        readonly System.Threading.SynchronizationContext ui;
        FileSystemWatcher watcher;
        int pending;
        ListItem hoverItem;
        string folder;
        ViewStyles style = ViewStyles.Large_Icons;
        bool showFolders = true;
        int arrangeBy = StringResourceManager.STR_NAME;

        public FileView()
        {
            ui = System.Threading.SynchronizationContext.Current;
            LabelEdit = true;
            SmallImageList = small;
            LargeImageList = large;
            hover.Interval = SystemInformation.MouseHoverTime;
            hover.Tick += (s, e) => { hover.Stop(); if (hoverItem != null) GetInfoTip?.Invoke(this, new GetInfoTipEventArgs(hoverItem)); };
        }

        public FileView(IContainer container) : this() { container?.Add(this); }

        public event EventHandler BeforeFill;
        public event EventHandler<FileViewEventArgs> ItemClick;
        public event EventHandler<FileViewCancelEventArgs> ItemDblClick;
        public event EventHandler<GetInfoTipEventArgs> GetInfoTip;
        public new event EventHandler<ItemLabelEditEventArgs> AfterLabelEdit;

        public StringResourceManager StringResources { get; } = new StringResourceManager();
        public bool ShowUIDialogs { get; set; } = true;
        public bool ShowBackgroundMenu { get; set; } = true;
        public bool AllowFileExecution { get; set; } = true;
        public int ItemCount => Items.Count;

        public string CurrentFolder
        {
            get { return folder; }
            set { folder = ShellPath.Normalize(value); Watch(); RefreshView(); }
        }

        public bool ShowFolders
        {
            get { return showFolders; }
            set { showFolders = value; RefreshView(); }
        }

        public Size ThumbnailSize
        {
            get { return thumbs.ImageSize; }
            set { thumbs.ImageSize = new Size(Math.Min(value.Width, 256), Math.Min(value.Height, 256)); RefreshView(); }
        }

        public ViewStyles ViewStyle
        {
            get { return style; }
            set
            {
                style = value;
                View = value == ViewStyles.List ? View.List : value == ViewStyles.Details ? View.Details : View.LargeIcon;
                LargeImageList = value == ViewStyles.Thumbnail ? thumbs : large;
                Columns.Clear();
                if (value == ViewStyles.Details)
                {
                    Columns.Add(StringResources[StringResourceManager.STR_COLUMNNAME_NAME], 180);
                    Columns.Add(StringResources[StringResourceManager.STR_COLUMNNAME_SIZE], 70, HorizontalAlignment.Right);
                    Columns.Add(StringResources[StringResourceManager.STR_COLUMNNAME_TYPE], 80);
                    Columns.Add(StringResources[StringResourceManager.STR_COLUMNNAME_DATEMODIFIED], 120);
                }
                RefreshView();
            }
        }

        // Reads the current folder again: folders first (if shown), hidden entries left out, sorted as arranged.
        public void RefreshView()
        {
            BeforeFill?.Invoke(this, EventArgs.Empty);
            BeginUpdate();
            Items.Clear();
            small.Images.Clear();
            large.Images.Clear();
            thumbs.Images.Clear();
            var entries = new List<FileSystemInfo>();
            var dir = folder == null ? null : new DirectoryInfo(folder);
            try
            {
                if (dir != null && dir.Exists)
                {
                    if (showFolders) entries.AddRange(dir.GetDirectories());
                    entries.AddRange(dir.GetFiles());
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException) { Report(ex); }
            entries.RemoveAll(ShellPath.IsHidden);
            entries.Sort(Compare);
            foreach (FileSystemInfo info in entries) Items.Add(MakeItem(info));
            EndUpdate();
        }

        // Files and folders added, removed, renamed or written in the current folder: one reading for a burst of them.
        void Watch()
        {
            watcher?.Dispose();
            watcher = null;
            if (folder == null || !Directory.Exists(folder)) return;
            watcher = new FileSystemWatcher(folder);
            FileSystemEventHandler changed = (s, e) => Changed();
            watcher.Created += changed;
            watcher.Deleted += changed;
            watcher.Changed += changed;
            watcher.Renamed += (s, e) => Changed();
            watcher.EnableRaisingEvents = true;
        }

        void Changed()
        {
            if (System.Threading.Interlocked.Exchange(ref pending, 1) == 0)
                ui.Post(_ => { pending = 0; if (!IsDisposed) RefreshView(); }, null);
        }

        /// <summary>
        /// This stub draws each icon with ShellPath.Glyph, sharing one image per lower-case
        /// extension and one key, "/", for all folders, and makes thumbnails only of files that
        /// ShellPath.IsPicture accepts, falling back to the glyph when that fails. The shell
        /// control instead shows the icon Windows gives each item, so shortcuts and programs would
        /// show their own icons there.
        /// </summary>
        ListItem MakeItem(FileSystemInfo info)
        {
            var item = new ListItem(info);
            var file = info as FileInfo;
            string ext = info.Extension.ToLowerInvariant();
            item.SubItems.Add(file == null ? "" : string.Format("{0:N0} KB", (file.Length + 1023) / 1024));
            item.SubItems.Add(file == null ? StringResources[StringResourceManager.STR_FOLDER]
                : ext == ".lnk" ? StringResources[StringResourceManager.STR_SHORTCUT] : ext.TrimStart('.').ToUpperInvariant());
            item.SubItems.Add(info.LastWriteTime.ToString("g"));
            ImageList list = style == ViewStyles.Thumbnail ? thumbs : style == ViewStyles.Large_Icons ? large : small;
            bool picture = list == thumbs && file != null && ShellPath.IsPicture(info.FullName);
            string key = picture ? info.FullName : file == null ? "/" : ext;
            if (!list.Images.ContainsKey(key))
                list.Images.Add(key, (picture ? ShellPath.Thumbnail(info.FullName, list.ImageSize) : null)
                    ?? ShellPath.Glyph(file == null, ext, list.ImageSize));
            item.ImageIndex = list.Images.IndexOfKey(key);
            return item;
        }

        int Compare(FileSystemInfo a, FileSystemInfo b)
        {
            var fa = a as FileInfo;
            var fb = b as FileInfo;
            if ((fa == null) != (fb == null)) return fa == null ? -1 : 1;
            int order = 0;
            if (arrangeBy == StringResourceManager.STR_SIZE && fa != null) order = fa.Length.CompareTo(fb.Length);
            if (arrangeBy == StringResourceManager.STR_TYPE) order = string.Compare(a.Extension, b.Extension, StringComparison.OrdinalIgnoreCase);
            if (arrangeBy == StringResourceManager.STR_DATE) order = a.LastWriteTime.CompareTo(b.LastWriteTime);
            return order != 0 ? order : string.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase);
        }

        ListItem ItemAt(MouseEventArgs e) { return GetItemAt(e.X, e.Y) as ListItem; }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            ListItem item = ItemAt(e);
            if (item != null && e.Button == MouseButtons.Left) ItemClick?.Invoke(this, new FileViewEventArgs(item));
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            ListItem item = ItemAt(e);
            if (item == null || e.Button != MouseButtons.Left) return;
            var args = new FileViewCancelEventArgs(item);
            ItemDblClick?.Invoke(this, args);
            if (!args.Cancel) Open(item);
        }

        // Opens a folder in this view, or a file with the program the system gives it.
        void Open(ListItem item)
        {
            if (item.IsFolder()) CurrentFolder = item.Path;
            else if (AllowFileExecution)
                try { Process.Start(new ProcessStartInfo(item.Path) { UseShellExecute = true }); }
                catch (Exception ex) when (ex is Win32Exception || ex is InvalidOperationException || ex is FileNotFoundException) { Report(ex); }
        }

        // The info tip is asked for once the pointer rests on an item for the system's hover time.
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            ListItem item = ItemAt(e);
            if (item == hoverItem) return;
            hoverItem = item;
            hover.Stop();
            if (item != null) hover.Start();
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            hoverItem = null;
            hover.Stop();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button == MouseButtons.Right && ShowBackgroundMenu && ItemAt(e) == null) BackgroundMenu().Show(this, e.Location);
        }

        // A new name renames the file or folder on disk; a name Windows would refuse is refused here too.
        protected override void OnAfterLabelEdit(LabelEditEventArgs e)
        {
            base.OnAfterLabelEdit(e);
            var item = Items[e.Item] as ListItem;
            if (e.CancelEdit || e.Label == null || item == null) return;
            string name = e.Label.Trim();
            if (name == item.Text) { e.CancelEdit = true; return; }
            try
            {
                if (name.Length == 0 || name.IndexOfAny(BadNameChars) >= 0) throw new IOException("Invalid name: " + name);
                string target = Path.Combine(Path.GetDirectoryName(item.Path), name);
                if (item.IsFolder()) Directory.Move(item.Path, target); else File.Move(item.Path, target);
                AfterLabelEdit?.Invoke(this, new ItemLabelEditEventArgs(item, name));
                item.Path = target;
                if (name != e.Label)
                {
                    e.CancelEdit = true;
                    BeginInvoke((Action)(() => item.Text = name));
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException)
            {
                e.CancelEdit = true;
                Report(ex);
            }
        }

        static readonly char[] BadNameChars = "<>:\"/\\|?*\0\t\r\n".ToCharArray();

        /// <summary>
        /// This stub builds its own background menu with only View, Arrange Icons By, Refresh and
        /// New &gt; Folder. Entries such as Paste, Paste Shortcut, Properties, Small Icons or Tiles
        /// have texts in the string table but no menu item here, although the shell's background
        /// menu in Windows Explorer offers them.
        /// </summary>
        ContextMenuStrip BackgroundMenu()
        {
            var menu = new ContextMenuStrip();
            menu.Closed += (s, e) => BeginInvoke((Action)menu.Dispose);
            var view = new ToolStripMenuItem(StringResources[StringResourceManager.STR_VIEW]);
            Choice(view, StringResourceManager.STR_THUMBNAILS, style == ViewStyles.Thumbnail, () => ViewStyle = ViewStyles.Thumbnail);
            Choice(view, StringResourceManager.STR_LARGEICONS, style == ViewStyles.Large_Icons, () => ViewStyle = ViewStyles.Large_Icons);
            Choice(view, StringResourceManager.STR_LIST, style == ViewStyles.List, () => ViewStyle = ViewStyles.List);
            Choice(view, StringResourceManager.STR_DETAILS, style == ViewStyles.Details, () => ViewStyle = ViewStyles.Details);
            var arrange = new ToolStripMenuItem(StringResources[StringResourceManager.STR_ARRANGEICONS]);
            foreach (int by in new[] { StringResourceManager.STR_NAME, StringResourceManager.STR_SIZE, StringResourceManager.STR_TYPE, StringResourceManager.STR_DATE })
                Choice(arrange, by, arrangeBy == by, () => { arrangeBy = by; RefreshView(); });
            var create = new ToolStripMenuItem(StringResources[StringResourceManager.STR_NEW]);
            Choice(create, StringResourceManager.STR_FOLDER, false, NewFolder);
            menu.Items.AddRange(new ToolStripItem[] { view, arrange, new ToolStripSeparator(),
                new ToolStripMenuItem(StringResources[StringResourceManager.STR_REFRESH], null, (s, e) => RefreshView()),
                new ToolStripSeparator(), create });
            return menu;
        }

        void Choice(ToolStripMenuItem parent, int text, bool chosen, Action act)
        {
            parent.DropDownItems.Add(new ToolStripMenuItem(StringResources[text], null, (s, e) => act()) { Checked = chosen });
        }

        // Creates "New Folder" (or "New Folder (2)", ...) here and starts renaming it.
        void NewFolder()
        {
            if (folder == null) return;
            string name = StringResources[StringResourceManager.STR_NEWFOLDER];
            string path = Path.Combine(folder, name);
            for (int n = 2; Directory.Exists(path) || File.Exists(path); n++) path = Path.Combine(folder, name + " (" + n + ")");
            try { Directory.CreateDirectory(path); }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException) { Report(ex); return; }
            RefreshView();
            foreach (ListItem item in Items)
                if (item.Path == path && LabelEdit) item.BeginEdit();
        }

        void Report(Exception ex)
        {
            if (ShowUIDialogs) MessageBox.Show(this, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        static ImageList Icons(int width, int height)
        {
            return new ImageList { ColorDepth = ColorDepth.Depth32Bit, ImageSize = new Size(width, height) };
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { watcher?.Dispose(); hover.Dispose(); small.Dispose(); large.Dispose(); thumbs.Dispose(); }
            base.Dispose(disposing);
        }
    }
}
