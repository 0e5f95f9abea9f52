// Example: put a 32-bpp picture with its alpha channel on the clipboard (008 ClipboardHelper).
using System;
using System.Drawing;

static class Program
{
    [STAThread]
    static int Main()
    {
        Image image = new Bitmap(64, 32);
        using (Graphics g = Graphics.FromImage(image))
        {
            g.Clear(Color.FromArgb(128, Color.SteelBlue));
        }
        try
        {
            Telratro.ClipboardHelper.Copy32BppBitmapToClipboard(ref image, true);
            Console.WriteLine("The picture is on the clipboard as CF_DIBV5.");
            return 0;
        }
        catch (Exception ex)
        {
            // The helper calls kernel32 and user32; where they are missing (Mono) the call fails.
            Console.WriteLine("Copy32BppBitmapToClipboard failed: " + ex.GetType().Name + ": " + ex.Message);
            return 1;
        }
    }
}
