// Stand-in for the EZTwain Pro toolkit (TWAIN scanning, OCR and image files), written from the suite's
// callers (002 frmScanner/frmPreviewPdf, 009, 012). The scanner is a device that is not to be had here:
// Acquire yields one plain white page. OCR is not to be had: OCR_IsAvailable answers False and nothing is
// recognised. The image work is real: DIB handles are System.Drawing bitmaps; TIFF/JPEG/BMP/PNG files load
// and save through System.Drawing, multipage PDF files are written and counted through PDFsharp, and
// multipage TIFF files are written through LibTiff.NET (libgdiplus cannot add frames to a TIFF).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using BitMiracle.LibTiff.Classic;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

/// <summary>Resolutions the scan dialog offers, in dots per inch.</summary>
public enum ScanResolution { Fast_100DPI = 100, Normal_150DPI = 150, Good_200DPI = 200, Better_300DPI = 300, Best_600DPI = 600 }

/// <summary>TWAIN pixel types.</summary>
public enum ScanType { Bitonal = 0, Grayscale = 1, Color = 2 }

public static class EZTwain
{
    static readonly Dictionary<IntPtr, Bitmap> dibs = new Dictionary<IntPtr, Bitmap>();
    static readonly HashSet<IntPtr> sections = new HashSet<IntPtr>();
    static int nextHandle = 1;
    static int pageToLoad;
    static string multipageFile;
    static List<Bitmap> multipagePages;
    static bool appendFlag;
    static int state = 1;
    static int lastError;
    static double resolution = 200;
    static int pixelType = (int)ScanType.Color;
    static SizeF paper = new SizeF(8.5f, 11f); // inches; the device starts on US Letter

    // Paper sizes in inches by the codes the client's SetPageSize passes (its size list in order, from 1):
    // A4, B5 (JIS), US Letter, US Legal, A5, B4, B6, US Ledger, US Executive, A3.
    static readonly SizeF[] papers =
    {
        new SizeF(210 / 25.4f, 297 / 25.4f), new SizeF(182 / 25.4f, 257 / 25.4f), new SizeF(8.5f, 11f), new SizeF(8.5f, 14f),
        new SizeF(148 / 25.4f, 210 / 25.4f), new SizeF(250 / 25.4f, 353 / 25.4f), new SizeF(125 / 25.4f, 176 / 25.4f),
        new SizeF(11f, 17f), new SizeF(7.25f, 10.5f), new SizeF(297 / 25.4f, 420 / 25.4f),
    };

    // File formats answered by FormatOfFile.
    public const int FF_TIFF = 0, FF_BMP = 2, FF_JPEG = 4, FF_PNG = 7, FF_PDF = 10, FF_UNKNOWN = -1;

    static IntPtr Keep(Bitmap bmp)
    {
        lock (dibs) { var h = new IntPtr(nextHandle++); dibs[h] = bmp; return h; }
    }

    static Bitmap Dib(IntPtr h)
    {
        lock (dibs) { return dibs.TryGetValue(h, out var b) ? b : null; }
    }

    // A copy keeps the resolution (libgdiplus gives a copy none), so pages keep their size in inches.
    static Bitmap Copy(Image img)
    {
        var b = new Bitmap(img);
        b.SetResolution(img.HorizontalResolution, img.VerticalResolution);
        return b;
    }

    // Image files are read through a managed stream: Image.FromFile hands the name to libgdiplus, which
    // does not see the client's backslash paths (%TEMP%\Melranex\_tmpScan.tif) as MONO_IOMAP does.
    static Image Load(string path) => Image.FromStream(new MemoryStream(File.ReadAllBytes(path)));

    static bool IsPdf(string path) => string.Equals(Path.GetExtension(path), ".pdf", StringComparison.OrdinalIgnoreCase);

    // ---- settings and logging (no device behind them) ----
    public static void SetAppTitle(string title) { }
    public static void SetApplicationKey(int key) { }
    public static void SetLogFolder(string folder) { }
    public static void LogFile(int level) { }
    public static void SuppressErrorMessages(bool suppress) { }
    public static void SetPdfCreator(string creator) { }
    public static void ReportLastError(string message) { }
    public static int LastErrorCode() => lastError;
    public static void SetTiffCompression(int pixelType, int compression) { }

    // ---- the scanner (device stand-in) ----
    public static bool LoadSourceManager() { state = Math.Max(state, 2); return true; }
    public static bool OpenSourceManager(IntPtr hwnd) { state = Math.Max(state, 3); return true; }
    public static bool CloseSourceManager(IntPtr hwnd) { state = 2; return true; }
    public static bool UnloadSourceManager() { state = 1; return true; }
    public static int SelectImageSource(IntPtr hwnd) => 1;
    public static string DefaultSourceName() => "Plain page scanner (stand-in)";
    public static bool OpenDefaultSource() { state = 4; return true; }
    public static bool EnableSource(IntPtr hwnd) { state = 5; return true; }
    public static bool CloseSource() { state = 3; return true; }
    public static int State() => state;
    public static void SetHideUI(bool hide) { }
    public static void SetCurrentResolution(double dpi) { resolution = dpi; }
    public static void SetCurrentPixelType(int type) { pixelType = type; }
    public static void SetPaperSize(int size) { if (size >= 1 && size <= papers.Length) paper = papers[size - 1]; }
    public static void SetBrightness(double value) { }
    public static void SetContrast(double value) { }
    public static void SetThreshold(double value) { }
    public static void SetAutoDeskew(int mode) { }
    public static void EnableDuplex(bool on) { }
    public static void SelectFeeder(bool on) { }
    public static void SetAutoFeed(bool on) { }
    public static bool IsFeederLoaded() => false;
    public static void SetMultiTransfer(bool on) { }

    /// <summary>Yields one plain white page of the chosen paper size at the chosen resolution; the source then has no more pages.</summary>
    public static IntPtr Acquire(IntPtr hwnd) => AcquireNative(hwnd, 0);

    public static IntPtr AcquireNative(IntPtr hwnd, int mode)
    {
        int w = (int)Math.Round(paper.Width * resolution / 2), h = (int)Math.Round(paper.Height * resolution / 2);
        var bmp = new Bitmap(w, h, PixelFormat.Format24bppRgb);
        using (var g = Graphics.FromImage(bmp)) g.Clear(Color.White);
        bmp.SetResolution((float)resolution / 2, (float)resolution / 2);
        state = 4;
        return Keep(bmp);
    }

    // ---- OCR (engine not to be had) ----
    public static bool OCR_IsAvailable() => false;
    public static bool OCR_IsEngineAvailable(int engine) => false;
    public static void OCR_SelectEngine(int engine) { }
    public static void OCR_SetEngineKey(string key) { }
    public static int OCR_RecognizeDib(IntPtr hdib) => 0;
    public static string OCR_Text() => "";
    public static void OCR_WriteTextToPDF() { }

    // ---- images ----
    public static void DIB_SelectPageToLoad(int page) { pageToLoad = page; }

    public static IntPtr DIB_LoadFromFilename(string path)
    {
        try { return DIB_LoadPage(path, pageToLoad); }
        finally { pageToLoad = 0; }
    }

    /// <summary>Loads one page of an image file; a PDF page comes back as a plain white page (no renderer here).</summary>
    public static IntPtr DIB_LoadPage(string path, int page)
    {
        lastError = 0;
        try
        {
            if (IsPdf(path))
            {
                if (page >= PagesInFile(path)) { lastError = 1; return IntPtr.Zero; }
                var blank = new Bitmap(850, 1100, PixelFormat.Format24bppRgb);
                using (var g = Graphics.FromImage(blank)) g.Clear(Color.White);
                return Keep(blank);
            }
            using (var img = Load(path))
            {
                var dim = new FrameDimension(img.FrameDimensionsList[0]);
                if (page >= img.GetFrameCount(dim)) { lastError = 1; return IntPtr.Zero; }
                img.SelectActiveFrame(dim, page);
                return Keep(Copy(img));
            }
        }
        catch (Exception) { lastError = 1; return IntPtr.Zero; }
    }

    public static void DIB_Free(IntPtr hdib)
    {
        lock (dibs) { if (dibs.TryGetValue(hdib, out var b)) { b.Dispose(); dibs.Remove(hdib); } }
    }

    public static Image DibToImage(IntPtr hdib) => Dib(hdib) == null ? null : new Bitmap(Dib(hdib));

    public static IntPtr DIB_ToDibSection(IntPtr hdib)
    {
        if (Dib(hdib) == null) return IntPtr.Zero;
        IntPtr h = Dib(hdib).GetHbitmap();
        lock (sections) sections.Add(h);
        return h;
    }

    /// <summary>True once for a bitmap handle DIB_ToDibSection handed out (Gdi32.DeleteObject frees it).</summary>
    internal static bool ForgetSection(IntPtr h) { lock (sections) return sections.Remove(h); }

    /// <summary>Rotates a copy by quarter turns (1 = 90 degrees clockwise, 2 = 180, 3 = 270).</summary>
    public static IntPtr DIB_Rotate90(IntPtr hdib, int turns)
    {
        var src = Dib(hdib);
        if (src == null) return IntPtr.Zero;
        var copy = new Bitmap(src);
        switch (((turns % 4) + 4) % 4)
        {
            case 1: copy.RotateFlip(RotateFlipType.Rotate90FlipNone); break;
            case 2: copy.RotateFlip(RotateFlipType.Rotate180FlipNone); break;
            case 3: copy.RotateFlip(RotateFlipType.Rotate270FlipNone); break;
        }
        return Keep(copy);
    }

    public static int DIB_PixelType(IntPtr hdib)
    {
        var b = Dib(hdib);
        if (b == null) return -1;
        if (b.PixelFormat == PixelFormat.Format1bppIndexed) return (int)ScanType.Bitonal;
        if (b.PixelFormat == PixelFormat.Format8bppIndexed) return (int)ScanType.Grayscale;
        return (int)ScanType.Color;
    }

    /// <summary>True when the share of dark pixels is at most the given ink coverage (0.01 = 1%).</summary>
    public static bool DIB_IsBlank(IntPtr hdib, double inkCoverage)
    {
        var b = Dib(hdib);
        if (b == null) return true;
        long dark = 0, total = 0;
        int step = Math.Max(1, Math.Min(b.Width, b.Height) / 200);
        for (int y = 0; y < b.Height; y += step)
            for (int x = 0; x < b.Width; x += step)
            {
                total++;
                if (b.GetPixel(x, y).GetBrightness() < 0.5f) dark++;
            }
        return total == 0 || (double)dark / total <= inkCoverage;
    }

    /// <summary>Brightness and contrast, each from -1000 to 1000.</summary>
    public static void DIB_AdjustBC(IntPtr hdib, int brightness, int contrast)
    {
        var b = Dib(hdib);
        if (b == null) return;
        double c = (1000.0 + contrast) / 1000.0, br = brightness * 255.0 / 1000.0;
        for (int y = 0; y < b.Height; y++)
            for (int x = 0; x < b.Width; x++)
            {
                var p = b.GetPixel(x, y);
                int f(int v) => Math.Max(0, Math.Min(255, (int)((v - 128) * c + 128 + br)));
                b.SetPixel(x, y, Color.FromArgb(p.A, f(p.R), f(p.G), f(p.B)));
            }
    }

    /// <summary>Turns the image black and white: pixels darker than the threshold (0-255) become black.</summary>
    public static void DIB_SimpleThreshold(IntPtr hdib, int threshold)
    {
        var b = Dib(hdib);
        if (b == null) return;
        for (int y = 0; y < b.Height; y++)
            for (int x = 0; x < b.Width; x++)
            {
                var p = b.GetPixel(x, y);
                b.SetPixel(x, y, (p.R + p.G + p.B) / 3 < threshold ? Color.Black : Color.White);
            }
    }

    // ---- files ----
    public static int FormatOfFile(string path)
    {
        switch (Path.GetExtension(path).ToLowerInvariant())
        {
            case ".tif": case ".tiff": return FF_TIFF;
            case ".bmp": return FF_BMP;
            case ".jpg": case ".jpeg": return FF_JPEG;
            case ".png": return FF_PNG;
            case ".pdf": return FF_PDF;
            default: return FF_UNKNOWN;
        }
    }

    /// <summary>Pages in a PDF (PDFsharp) or frames in an image file; -1 when the file can't be read.</summary>
    public static int PagesInFile(string path)
    {
        try
        {
            if (IsPdf(path))
                using (var doc = PdfReader.Open(path, PdfDocumentOpenMode.Import)) return doc.PageCount;
            using (var img = Load(path))
                return img.GetFrameCount(new FrameDimension(img.FrameDimensionsList[0]));
        }
        catch (Exception) { return -1; }
    }

    public static int DIB_GetFilePageCount(string path) => PagesInFile(path);

    public static void SetFileAppendFlag(bool append) { appendFlag = append; }

    /// <summary>Starts a multipage TIFF or PDF file; with the append flag set, pages already in it are kept.</summary>
    public static int BeginMultipageFile(string path)
    {
        multipageFile = path;
        multipagePages = new List<Bitmap>();
        if (appendFlag && File.Exists(path) && !IsPdf(path))
        {
            int n = PagesInFile(path);
            for (int i = 0; i < n; i++) { var h = DIB_LoadPage(path, i); multipagePages.Add(Copy(Dib(h))); DIB_Free(h); }
        }
        return 0;
    }

    public static int DibWritePage(IntPtr hdib)
    {
        var b = Dib(hdib);
        if (multipageFile == null || b == null) return -1;
        multipagePages.Add(Copy(b));
        return 0;
    }

    public static int EndMultipageFile()
    {
        if (multipageFile == null) return -1;
        try
        {
            // The folder of the file is made when it is missing (the client scans into %TEMP%\Melranex).
            int end = multipageFile.LastIndexOfAny(new[] { '\\', '/' });
            if (end > 0) Directory.CreateDirectory(multipageFile.Substring(0, end));
            if (IsPdf(multipageFile)) WritePdf(multipageFile, multipagePages);
            else WriteTiff(multipageFile, multipagePages);
            return 0;
        }
        finally
        {
            foreach (var p in multipagePages) p.Dispose();
            multipageFile = null;
            multipagePages = null;
        }
    }

    static void WritePdf(string path, List<Bitmap> pages)
    {
        PdfDocument doc = appendFlag && File.Exists(path) ? PdfReader.Open(path, PdfDocumentOpenMode.Modify) : new PdfDocument();
        foreach (var bmp in pages)
        {
            var ms = new MemoryStream();
            bmp.Save(ms, ImageFormat.Png);
            ms.Position = 0;
            var img = XImage.FromStream(ms);
            var page = doc.AddPage();
            page.Width = XUnit.FromInch(bmp.Width / bmp.HorizontalResolution);
            page.Height = XUnit.FromInch(bmp.Height / bmp.VerticalResolution);
            using (var g = XGraphics.FromPdfPage(page)) g.DrawImage(img, 0, 0, page.Width.Point, page.Height.Point);
        }
        // Files this toolkit writes name it as their producer (the client checks that before it appends scans).
        doc.Info.Elements.SetString("/Producer", "EZTwain Pro");
        if (doc.PageCount > 0) doc.Save(path);
        doc.Dispose();
    }

    /// <summary>Writes the pages as one TIFF file, one LZW-compressed RGB page each, with its resolution.</summary>
    static void WriteTiff(string path, List<Bitmap> pages)
    {
        if (pages.Count == 0) return;
        using (var tif = Tiff.Open(path, "w"))
        {
            if (tif == null) throw new IOException("Cannot write " + path);
            for (int i = 0; i < pages.Count; i++)
            {
                var b = pages[i];
                tif.SetField(TiffTag.IMAGEWIDTH, b.Width);
                tif.SetField(TiffTag.IMAGELENGTH, b.Height);
                tif.SetField(TiffTag.SAMPLESPERPIXEL, 3);
                tif.SetField(TiffTag.BITSPERSAMPLE, 8);
                tif.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB);
                tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG);
                tif.SetField(TiffTag.COMPRESSION, Compression.LZW);
                tif.SetField(TiffTag.ROWSPERSTRIP, 16);
                tif.SetField(TiffTag.XRESOLUTION, b.HorizontalResolution);
                tif.SetField(TiffTag.YRESOLUTION, b.VerticalResolution);
                tif.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH);
                tif.SetField(TiffTag.SUBFILETYPE, FileType.PAGE);
                tif.SetField(TiffTag.PAGENUMBER, i, pages.Count);
                var data = b.LockBits(new Rectangle(0, 0, b.Width, b.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
                var row = new byte[b.Width * 3];
                for (int y = 0; y < b.Height; y++)
                {
                    System.Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, row.Length);
                    for (int x = 0; x < row.Length; x += 3) { byte t = row[x]; row[x] = row[x + 2]; row[x + 2] = t; } // BGR to RGB
                    tif.WriteScanline(row, y);
                }
                b.UnlockBits(data);
                tif.WriteDirectory();
            }
        }
    }
}
