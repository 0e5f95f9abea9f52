// Stand-in for the shell layer under LogicNP's shell controls (FolderView, FileView): folder paths and item
// pictures come straight from the file system and System.Drawing. A path given in Windows form ("\" separators,
// other letter case, trailing separator) becomes this machine's path of that folder, so the controls hand back
// paths that File and Directory accept with or without MONO_IOMAP.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Runtime.InteropServices;

namespace LogicNP
{
    internal static class ShellPath
    {
        internal static readonly char Sep = Path.DirectorySeparatorChar;
        internal static readonly StringComparison Case = Sep == '\\' ? StringComparison.OrdinalIgnoreCase : StringComparison.Ordinal;
        static readonly string[] Pictures = { ".jpg", ".jpeg", ".png", ".bmp", ".gif", ".tif", ".tiff" };

        // Full path of a folder, each part spelled as it stands on disk where a folder of that name exists.
        internal static string Normalize(string path)
        {
            if (string.IsNullOrEmpty(path)) return path;
            if (Sep == '/') path = path.Replace('\\', '/');
            path = Path.GetFullPath(path);
            string root = Path.GetPathRoot(path);
            string resolved = root;
            foreach (string part in path.Substring(root.Length).Split(new[] { Sep }, StringSplitOptions.RemoveEmptyEntries))
                resolved = Path.Combine(resolved, Spelling(resolved, part));
            return resolved;
        }

        static string Spelling(string folder, string name)
        {
            string other = null;
            try
            {
                foreach (DirectoryInfo d in new DirectoryInfo(folder).GetDirectories())
                {
                    if (d.Name == name) return name;
                    if (other == null && string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase)) other = d.Name;
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException) { }
            return other ?? name;
        }

        internal static bool IsWithin(string path, string folder)
        {
            return string.Equals(path, folder, Case) || path.StartsWith(folder.TrimEnd(Sep) + Sep, Case);
        }

        internal static bool IsHidden(FileSystemInfo info)
        {
            return (info.Attributes & FileAttributes.Hidden) != 0 || info.Name.StartsWith(".");
        }

        internal static bool IsPicture(string path)
        {
            return Array.IndexOf(Pictures, Path.GetExtension(path).ToLowerInvariant()) >= 0;
        }

        // The picture file scaled into size (aspect kept, centred, thin frame); null if it can't be read.
        internal static Bitmap Thumbnail(string path, Size size)
        {
            try
            {
                using (var stream = new MemoryStream(File.ReadAllBytes(path)))
                using (Image picture = Image.FromStream(stream))
                {
                    double scale = Math.Min((size.Width - 2.0) / picture.Width, (size.Height - 2.0) / picture.Height);
                    int w = Math.Max(1, (int)(picture.Width * scale)), h = Math.Max(1, (int)(picture.Height * scale));
                    var thumb = new Bitmap(size.Width, size.Height);
                    using (Graphics g = Graphics.FromImage(thumb))
                    {
                        var area = new Rectangle((size.Width - w) / 2, (size.Height - h) / 2, w, h);
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                        g.DrawImage(picture, area);
                        g.DrawRectangle(Pens.Gray, area.X - 1, area.Y - 1, w + 1, h + 1);
                    }
                    return thumb;
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is ArgumentException || ex is OutOfMemoryException || ex is ExternalException)
            {
                return null;
            }
        }

        // A plain icon: a folder, or a page with its extension written on it where there is room.
        internal static Bitmap Glyph(bool folder, string extension, Size size)
        {
            var icon = new Bitmap(size.Width, size.Height);
            int s = Math.Min(size.Width, size.Height), x = (size.Width - s) / 2, y = (size.Height - s) / 2;
            using (Graphics g = Graphics.FromImage(icon))
            {
                g.SmoothingMode = SmoothingMode.AntiAlias;
                if (folder)
                {
                    g.FillRectangle(Brushes.Goldenrod, x + s / 16, y + s / 4, s * 3 / 8, s / 8);
                    g.FillRectangle(Brushes.Gold, x + s / 16, y + s / 3, s * 7 / 8, s / 2);
                    g.DrawRectangle(Pens.DarkGoldenrod, x + s / 16, y + s / 3, s * 7 / 8, s / 2);
                }
                else
                {
                    var page = new Rectangle(x + s / 6, y + s / 16, s * 2 / 3, s * 7 / 8);
                    g.FillRectangle(Brushes.White, page);
                    g.DrawRectangle(Pens.DimGray, page);
                    if (s >= 32 && extension.Length > 1)
                        using (var font = new Font(FontFamily.GenericSansSerif, s / 7f, GraphicsUnit.Pixel))
                        using (var centred = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                            g.DrawString(extension.Substring(1).ToUpperInvariant(), font, Brushes.SteelBlue, page, centred);
                }
            }
            return icon;
        }
    }
}
