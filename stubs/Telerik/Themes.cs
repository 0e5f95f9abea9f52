// Stand-in for Telerik.WinControls' RadThemeManager and ThemeSource (Telerik WinForms UI suite):
// it keeps the theme sources it is given (their files are not read); the stand-in controls draw in
// one fixed style.
using System.Collections.Generic;
using System.ComponentModel;

namespace Telerik.WinControls
{
    /// <summary>File and FileSystem both name a theme file on disk.</summary>
    public enum ThemeStorageType { File = 0, FileSystem = 0, Resource = 1 }

    public class ThemeSource
    {
        public ThemeStorageType StorageType { get; set; }
        public string ThemeLocation { get; set; }
    }

    public class RadThemeManager : Component
    {
        public RadThemeManager() { }

        public RadThemeManager(IContainer container) { container.Add(this); }

        public List<ThemeSource> LoadedThemes { get; } = new List<ThemeSource>();
    }
}
