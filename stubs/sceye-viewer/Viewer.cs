// Stand-in for the installation's page viewer (sceye-viewer.exe in the installation's app folder), which 010
// starts with the page file to show. It is a window that shows that file's (first) page, fitted to the window,
// with the file as its title.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace SceyeViewer
{
    static class Viewer
    {
        [STAThread]
        static void Main(string[] args)
        {
            Application.Run(new Form
            {
                Text = args[0],
                Size = new Size(600, 800),
                Controls = { new PictureBox { Dock = DockStyle.Fill, SizeMode = PictureBoxSizeMode.Zoom, Image = Image.FromStream(new MemoryStream(File.ReadAllBytes(args[0]))) } }
            });
        }
    }
}
