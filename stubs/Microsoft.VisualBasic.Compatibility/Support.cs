// Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6.Support), which
// .NET Framework only ships on Windows: the pixel/twip conversions 002 uses for its shell context
// menu. A twip is 1/1440 inch, so one pixel is 1440 / (screen DPI) twips (15 at 96 DPI).
using System;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    [StandardModule]
    public static class Support
    {
        static float Dpi(bool x)
        {
            try { using (var g = Graphics.FromHwnd(IntPtr.Zero)) return x ? g.DpiX : g.DpiY; }
            catch (Exception) { return 96f; }
        }

        public static float TwipsPerPixelX() { return 1440f / Dpi(true); }
        public static float TwipsPerPixelY() { return 1440f / Dpi(false); }
        public static double PixelsToTwipsX(double x) { return x * TwipsPerPixelX(); }
        public static double PixelsToTwipsY(double y) { return y * TwipsPerPixelY(); }
        public static double TwipsToPixelsX(double x) { return x / TwipsPerPixelX(); }
        public static double TwipsToPixelsY(double y) { return y / TwipsPerPixelY(); }
    }
}
