// Stand-in for gdi32's DeleteObject (Windows; Mono maps gdi32 to libgdiplus, which has no DeleteObject),
// for the bitmap handles of this EZTwain stand-in. Under Mono a bitmap handle from DIB_ToDibSection
// (Bitmap.GetHbitmap) is a GDI+ image copy, which GdipDisposeImage frees. Any other handle (an EZTwain
// DIB handle is no GDI object) is not valid here: nothing is freed and the answer is False, as gdi32 gives.
using System;
using System.Runtime.InteropServices;

public static class Gdi32
{
    [DllImport("gdiplus.dll")]
    static extern int GdipDisposeImage(IntPtr image);

    public static bool DeleteObject(IntPtr hObject)
    {
        if (!EZTwain.ForgetSection(hObject)) return false;
        return GdipDisposeImage(hObject) == 0;
    }
}
