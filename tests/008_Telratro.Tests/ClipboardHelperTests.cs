using System;
using System.Drawing;
using Xunit;

public class ClipboardHelperTests
{
    // The helper works through kernel32 and user32; where they are missing (Mono) the first call fails.
    [Fact]
    public void Copy32BppBitmapToClipboard_WithoutTheWindowsApi_FailsAtGlobalAlloc()
    {
        Image image = new Bitmap(4, 4);
        var ex = Assert.ThrowsAny<Exception>(() => Telratro.ClipboardHelper.Copy32BppBitmapToClipboard(ref image, true));
        Assert.Contains("GlobalAlloc", ex.Message);
    }
}
