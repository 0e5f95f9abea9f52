using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace Telratro
{
    public static class ClipboardHelper
    {
        /// <summary>
        /// Copies a 32 bits/pixel image, preserving its alpha channel. If the parameter "bClearClipboardFirst" is true, the
        /// existing clipboard data will be replaced. Otherwise, if you already have a clipboard full of data and you call this
        /// function twice, then only the second image will be placed into the clipboard and the old data will be lost.
        /// Saving a string to the clipboard after calling this function will clear the clipboard of the image data.
        /// </summary>
        /// <param name="image">The <c>Image</c> object that holds the image you wish to copy to the clipboard.</param>
        /// <param name="bClearClipboardFirst">Whether to clear the clipboard before saving the data or not.</param>
        public static void Copy32BppBitmapToClipboard(ref Image image, bool bClearClipboardFirst)
        {
            // Redrawing into a fresh Format32bppArgb bitmap gives every source format the same
            // 4-byte ARGB layout that the copy loop and masks assume.
            using (Bitmap newBmp = new Bitmap(image.Width, image.Height, PixelFormat.Format32bppArgb))
            {
                using (Graphics gr = Graphics.FromImage(newBmp))
                {
                    gr.DrawImage(image, 0, 0, image.Width, image.Height);
                }

                // GDI+ still lies to us - the return format is BGR, NOT RGB.
                BitmapData bmpData = newBmp.LockBits(new Rectangle(0, 0, newBmp.Width, newBmp.Height), ImageLockMode.ReadOnly, newBmp.PixelFormat);

                // Buffer layout is header then pixels; e.g. a 100x50 image at 32 bpp has Stride
                // 400, so 124 + 50 * 400 = 20124 bytes.
                uint size = (uint)Marshal.SizeOf(typeof(BITMAPV5HEADER)) + (uint)(bmpData.Height * bmpData.Stride);
                // GHND makes the block movable and zero-initialised; GMEM_DDESHARE is included
                // with the flags for clipboard data.
                IntPtr hGlobal = Kernel32.NativeMethods.GlobalAlloc(User32.GHND | User32.GMEM_DDESHARE, size);
                IntPtr target = Kernel32.NativeMethods.GlobalLock(hGlobal);

                // The block is zero-filled by GHND, so this reads back an all-zero header; every
                // field is then set explicitly before it is written back.
                BITMAPV5HEADER bi = (BITMAPV5HEADER)Marshal.PtrToStructure(target, typeof(BITMAPV5HEADER));

                bi.bV5Size = (uint)Marshal.SizeOf(typeof(BITMAPV5HEADER));
                bi.bV5Width = bmpData.Width;
                bi.bV5Height = bmpData.Height;
                bi.bV5Planes = 1;
                bi.bV5BitCount = 32;
                // BI_BITFIELDS makes readers use the masks below, including the alpha mask; this
                // is what carries transparency across.
                bi.bV5Compression = User32.BI_BITFIELDS;
                bi.bV5SizeImage = (uint)(bmpData.Height * bmpData.Stride);
                bi.bV5XPelsPerMeter = 0;
                bi.bV5YPelsPerMeter = 0;
                bi.bV5ClrUsed = 0;
                bi.bV5ClrImportant = 0;

                // Masks match the in-memory byte order of Format32bppArgb (B, G, R, A from the
                // lowest address), which is why blue takes the low byte.
                bi.bV5RedMask = 0x00FF0000;
                bi.bV5GreenMask = 0x0000FF00;
                bi.bV5BlueMask = 0x000000FF;
                bi.bV5AlphaMask = 0xFF000000;
                // Colour space type written into the header; with it the endpoints, gamma and
                // profile fields are left at zero.
                bi.bV5CSType = 0x73524742;

                bi.bV5Endpoints.ciexyzRed.ciexyzX = 0;        /* coordinates for red endpoint */
                bi.bV5Endpoints.ciexyzRed.ciexyzY = 0;
                bi.bV5Endpoints.ciexyzRed.ciexyzZ = 0;
                bi.bV5Endpoints.ciexyzGreen.ciexyzX = 0;      /* coordinates for green endpoint */
                bi.bV5Endpoints.ciexyzGreen.ciexyzY = 0;
                bi.bV5Endpoints.ciexyzGreen.ciexyzZ = 0;
                bi.bV5Endpoints.ciexyzBlue.ciexyzX = 0;       /* coordinates for blue endpoint */
                bi.bV5Endpoints.ciexyzBlue.ciexyzY = 0;
                bi.bV5Endpoints.ciexyzBlue.ciexyzZ = 0;

                bi.bV5GammaRed = 0;
                bi.bV5GammaGreen = 0;
                bi.bV5GammaBlue = 0;

                bi.bV5Intent = User32.LCS_GM_IMAGES;
                bi.bV5ProfileData = 0;
                bi.bV5ProfileSize = 0;

                bi.bV5Reserved = 0;

                Marshal.StructureToPtr(bi, target, false);

                // Pixels start right after the header, at offset bV5Size (124 bytes), with no
                // colour table since bV5ClrUsed is 0.
                long p = bi.bV5Size;

                // Write the pixels
                IntPtr scan0 = (IntPtr)(target.ToInt64() + p);

                for (int y = 0; y < bmpData.Height; y++)
                {
                    IntPtr dest = (IntPtr)((scan0).ToInt64() + (long)y * bmpData.Stride);
                    // Source row is (Height - 1 - y): the top-down GDI+ rows are written
                    // bottom-up, because a DIB with positive bV5Height is read bottom row first.
                    // Without the flip, pasted images come out upside down.
                    IntPtr src = (IntPtr)(bmpData.Scan0.ToInt64() + (long)((bmpData.Height - 1) - y) * bmpData.Stride);
                    for (int x = 0; x < bmpData.Width; x++)
                    {
                        // Stride equals Width * 4 for a 32 bpp bitmap, so copying Width pixels of
                        // 4 bytes each fills a whole row.
                        Marshal.WriteInt32(dest, Marshal.ReadInt32(src));
                        dest = (IntPtr)(dest.ToInt64() + 4);
                        src = (IntPtr)(src.ToInt64() + 4);
                    }
                }

                // Unlocking after the copy keeps bmpData.Scan0 valid for the whole loop.
                newBmp.UnlockBits(bmpData);

                // The block must be unlocked before the clipboard is handed it.
                Kernel32.NativeMethods.GlobalUnlock(hGlobal);
                if (!User32.NativeMethods.OpenClipboard(IntPtr.Zero))
                {
                    Kernel32.NativeMethods.GlobalFree(hGlobal);
                    return;
                }
                // Without emptying, CF_DIBV5 is set alongside whatever formats are already on the
                // clipboard.
                if (bClearClipboardFirst)
                    User32.NativeMethods.EmptyClipboard();
                // After a successful call the clipboard holds hGlobal, so it is not freed here.
                if (User32.NativeMethods.SetClipboardData(User32.CF_DIBV5, hGlobal) == IntPtr.Zero)
                    Kernel32.NativeMethods.GlobalFree(hGlobal);
                User32.NativeMethods.CloseClipboard();
            }
        }
    }

    /// <summary>
    /// Explicit offsets pin the native layout: 124 bytes in total, with the 36-byte endpoint triple
    /// between offsets 60 and 96.
    /// </summary>
    [StructLayout(LayoutKind.Explicit)]
    public struct BITMAPV5HEADER
    {
        // this portion is identical to the BITMAPINFOHEADER and can be
        // used to initialize one for a "traditional" bitmap
        [FieldOffset( 0)] public UInt32 bV5Size;
        [FieldOffset( 4)] public Int32 bV5Width;
        [FieldOffset( 8)] public Int32 bV5Height;
        [FieldOffset(12)] public UInt16 bV5Planes;
        [FieldOffset(14)] public UInt16 bV5BitCount;
        [FieldOffset(16)] public UInt32 bV5Compression;
        [FieldOffset(20)] public UInt32 bV5SizeImage;
        [FieldOffset(24)] public Int32 bV5XPelsPerMeter;
        [FieldOffset(28)] public Int32 bV5YPelsPerMeter;
        [FieldOffset(32)] public UInt32 bV5ClrUsed;
        [FieldOffset(36)] public UInt32 bV5ClrImportant;
        [FieldOffset(40)] public UInt32 bV5RedMask;
        [FieldOffset(44)] public UInt32 bV5GreenMask;
        [FieldOffset(48)] public UInt32 bV5BlueMask;
        [FieldOffset(52)] public UInt32 bV5AlphaMask;
        [FieldOffset(56)] public UInt32 bV5CSType;
        [FieldOffset(60)] public CIEXYZTRIPLE bV5Endpoints;
        [FieldOffset(96)] public UInt32 bV5GammaRed;
        [FieldOffset(100)] public UInt32 bV5GammaGreen;
        [FieldOffset(104)]public UInt32 bV5GammaBlue;
        [FieldOffset(108)]public UInt32 bV5Intent;
        [FieldOffset(112)]public UInt32 bV5ProfileData;
        [FieldOffset(116)]public UInt32 bV5ProfileSize;
        [FieldOffset(120)]public UInt32 bV5Reserved;
    }
    /// <summary>
    /// Three 4-byte fields, 12 bytes, so CIEXYZTRIPLE takes 36 bytes.
    /// </summary>
    public struct CIEXYZ
    {
        public uint ciexyzX; //UInt32
        public uint ciexyzY; //UInt32
        public uint ciexyzZ; //UInt32
    }
    public struct CIEXYZTRIPLE
    {
        public CIEXYZ ciexyzRed;
        public CIEXYZ ciexyzGreen;
        public CIEXYZ ciexyzBlue;
    }

    // NATIVE PINVOKES
    //
    // These are the PINVOKES required for interacting with the native
    // functionality of the operating system

    internal static class Kernel32
    {
        internal static class NativeMethods
        {
            [DllImport("kernel32.dll", ExactSpelling = false)]
            public static extern IntPtr GlobalAlloc(uint uFlags, uint dwBytes);

            [DllImport("kernel32.dll", ExactSpelling = false)]
            public static extern IntPtr GlobalLock(IntPtr hMem);

            [DllImport("kernel32.dll", ExactSpelling = false)]
            public static extern bool GlobalUnlock(IntPtr hMem);

            [DllImport("kernel32.dll", ExactSpelling = false)]
            public static extern IntPtr GlobalFree(IntPtr hMem);
        }
    }

    internal static class User32
    {
        internal const uint BI_RGB = 0;
        internal const uint BI_BITFIELDS = 3;
        internal const uint LCS_WINDOWS_COLOR_SPACE = 2;
        internal const uint LCS_GM_IMAGES = 4;
        internal const uint CF_DIBV5 = 17;
        internal const uint GMEM_MOVEABLE = (0x0002);
        internal const uint GMEM_ZEROINIT = (0x0040);
        internal const uint GMEM_DDESHARE = (0x2000);
        internal const uint GHND = (GMEM_MOVEABLE | GMEM_ZEROINIT);

        internal static class NativeMethods
        {
            [DllImport("user32.dll", ExactSpelling = false)]
            public static extern bool OpenClipboard(IntPtr hWndNewOwner);

            [DllImport("user32.dll", ExactSpelling = false)]
            public static extern bool EmptyClipboard();

            [DllImport("user32.dll", ExactSpelling = false)]
            public static extern bool CloseClipboard();

            [DllImport("user32.dll", ExactSpelling = false)]
            public static extern IntPtr SetClipboardData(uint uFormat, IntPtr hMem);
        }
    }
}
