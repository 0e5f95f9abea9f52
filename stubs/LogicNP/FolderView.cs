// Stand-in for LogicNP's FolderView shell control (LogicNP.FolderViewControl): a TreeView of this machine's
// folders (the home folder and the file-system roots), each filled when it opens. Selecting a node shows that
// folder in the linked FileView; a mouse click on a node raises NodeClick. Only the members the programs use;
// node paths are this machine's full paths.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using LogicNP.FileViewControl;

namespace LogicNP.FolderViewControl
{
    public class FolderViewNode : TreeNode
    {
        internal FolderViewNode(string path, string text) : base(text) { Path = path; }

        public string Path { get; }

        internal bool Filled { get; set; }
    }

    public class FolderViewEventArgs : EventArgs
    {
        public FolderViewEventArgs(FolderViewNode node) { Node = node; }
        public FolderViewNode Node { get; }
    }

    public class FolderView : TreeView
    {
        /// <summary>
        /// This stub's top level is only the home folder followed by the file-system roots, and
        /// every node uses one drawn folder glyph. A shell folder tree like Explorer's starts at
        /// the Desktop, includes virtual folders, and shows each folder's system icon.
        /// </summary>
        public FolderView()
        {
            HideSelection = false;
            ImageList = new ImageList { ColorDepth = ColorDepth.Depth32Bit };
            ImageList.Images.Add(ShellPath.Glyph(true, "", ImageList.ImageSize));
            string home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile);
            Nodes.Add(MakeNode(ShellPath.Normalize(home), System.IO.Path.GetFileName(home)));
            foreach (string root in ShellPath.Sep == '/' ? new[] { "/" } : Directory.GetLogicalDrives())
                Nodes.Add(MakeNode(root, root));
        }

        // The FileView that shows the selected folder.
        public FileView FileView { get; set; }

        public new FolderViewNode SelectedNode
        {
            get { return base.SelectedNode as FolderViewNode; }
            set { base.SelectedNode = value; }
        }

        public event EventHandler<FolderViewEventArgs> NodeClick;

        // Opens the tree down to the folder and selects it; with expand its subfolders are read again and shown.
        public FolderViewNode SelectNode(string path, bool expand, bool ensureVisible)
        {
            string target = ShellPath.Normalize(path);
            if (!Directory.Exists(target)) throw new DirectoryNotFoundException("Folder not found: " + path);
            FolderViewNode node = null;
            foreach (FolderViewNode root in Nodes)
                if (ShellPath.IsWithin(target, root.Path) && (node == null || root.Path.Length > node.Path.Length)) node = root;
            while (!string.Equals(node.Path, target, ShellPath.Case))
            {
                Fill(node);
                string name = target.Substring(node.Path.Length).TrimStart(ShellPath.Sep).Split(ShellPath.Sep)[0];
                FolderViewNode child = null;
                foreach (FolderViewNode sub in node.Nodes)
                    if (sub.Text == name) child = sub;
                if (child == null) node.Nodes.Add(child = MakeNode(System.IO.Path.Combine(node.Path, name), name));
                node = child;
            }
            if (base.SelectedNode != node) base.SelectedNode = node;
            if (expand)
            {
                node.Filled = false;
                Fill(node);
                node.Expand();
            }
            if (ensureVisible) node.EnsureVisible();
            return node;
        }

        static FolderViewNode MakeNode(string path, string text)
        {
            var node = new FolderViewNode(path, text) { ImageIndex = 0, SelectedImageIndex = 0 };
            if (HasSubfolder(path)) node.Nodes.Add(new TreeNode());
            return node;
        }

        /// <summary>Whether the folder holds a folder that is shown; the look stops at the first one.</summary>
        static bool HasSubfolder(string path)
        {
            try { return new DirectoryInfo(path).EnumerateDirectories().Any(d => !ShellPath.IsHidden(d)); }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException) { return false; }
        }

        static List<DirectoryInfo> Subfolders(string path)
        {
            var found = new List<DirectoryInfo>();
            try { found.AddRange(new DirectoryInfo(path).GetDirectories()); }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException) { }
            found.RemoveAll(ShellPath.IsHidden);
            found.Sort((a, b) => string.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase));
            return found;
        }

        static void Fill(FolderViewNode node)
        {
            if (node.Filled) return;
            node.Nodes.Clear();
            foreach (DirectoryInfo dir in Subfolders(node.Path)) node.Nodes.Add(MakeNode(dir.FullName, dir.Name));
            node.Filled = true;
        }

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            if (e.Node is FolderViewNode node) Fill(node);
            base.OnBeforeExpand(e);
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            if (FileView != null && e.Node is FolderViewNode node) FileView.CurrentFolder = node.Path;
        }

        protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseClick(e);
            var node = e.Node as FolderViewNode;
            if (node == null || e.Button != MouseButtons.Left || HitTest(e.Location).Location == TreeViewHitTestLocations.PlusMinus) return;
            if (base.SelectedNode != node) base.SelectedNode = node;
            NodeClick?.Invoke(this, new FolderViewEventArgs(node));
        }
    }
}
