// Stand-in for GdPicture.NET (imaging and PDF viewer toolkit), written from the members 012_ValreZa,
// 014_VeldaLix and 002's frmPDFViewer, frmNewADR call. Images are System.Drawing bitmaps behind integer ids;
// TIFF files are read and written through System.Drawing, PDF files are opened and counted through PDFsharp.
// Rendering a PDF page is plain (no renderer here: a white page of the right size) and no text is read from
// PDF pages. The TWAIN scanner is a device that is not to be had here: it yields one plain white page.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace GdPicture
{
    /// <summary>
    /// Integer ids for both bitmaps and PDF documents come from one counter in Store, so an image
    /// id and a PDF id never coincide, and GdPictureImaging and GdViewer both look up and release
    /// objects through that same store. The viewer keeps its own current page, per-page rotation
    /// lists and highlight regions, and CloseDocument clears all of them.
    /// </summary>
    public enum GdPictureStatus { OK = 0, GenericError = 1, InvalidParameter = 2, FileNotFound = 10, UnsupportedFormat = 11 }

    public enum TiffCompression { TiffCompressionAUTO = 65536, TiffCompressionNONE = 1, TiffCompressionCCITT4 = 4, TiffCompressionLZW = 5 }

    public enum ViewerZoomMode { Custom, ActualSize, FitPage, FitWidth }
    public enum ViewerMouseMode { Thumbnail }
    public enum ViewerMouseWheelMode { Zoom, Scroll }
    public enum DisplayQuality { High }
    public enum ViewerDocumentAlignment { Center }
    public enum ViewerDocumentPosition { Top }
    public enum MouseButton { Left }
    public enum ForegroundMixMode { ForegroundMixModeMASKPEN }

    internal static class Store
    {
        static readonly Dictionary<int, Image> images = new Dictionary<int, Image>();
        static readonly Dictionary<int, PdfDocument> pdfs = new Dictionary<int, PdfDocument>();
        static int next = 1;

        public static int Add(Image img) { lock (images) { images[next] = img; return next++; } }
        public static Image Get(int id) { lock (images) return images.TryGetValue(id, out var i) ? i : null; }
        public static void Release(int id) { lock (images) { if (images.TryGetValue(id, out var i)) { i.Dispose(); images.Remove(id); } } }
        public static int AddPdf(PdfDocument d) { lock (pdfs) { pdfs[next] = d; return next++; } }
        public static PdfDocument Pdf(int id) { lock (pdfs) return pdfs.TryGetValue(id, out var d) ? d : null; }
        public static void ClosePdf(int id) { lock (pdfs) { if (pdfs.TryGetValue(id, out var d)) { d.Dispose(); pdfs.Remove(id); } } }

        public static Bitmap BlankPage(PdfPage page, int dpi)
        {
            int w = Math.Max(1, (int)(page.Width.Point * dpi / 72)), h = Math.Max(1, (int)(page.Height.Point * dpi / 72));
            var b = new Bitmap(w, h, PixelFormat.Format24bppRgb);
            using (var g = Graphics.FromImage(b)) g.Clear(Color.White);
            b.SetResolution(dpi, dpi);
            return b;
        }
    }

    public class GdPictureImaging
    {
        readonly Dictionary<int, int> selectedPage = new Dictionary<int, int>();
        readonly Dictionary<int, (string path, List<Image> pages)> multipage = new Dictionary<int, (string, List<Image>)>();

        public void SetLicenseNumber(string key) { }
        public void Dispose() { }

        public int CreateGdPictureImageFromFile(string path)
        {
            try { return Store.Add(Image.FromFile(path)); } catch (Exception) { return 0; }
        }

        public void ReleaseGdPictureImage(int id) { Store.Release(id); }
        public int GetWidth(int id) => Store.Get(id)?.Width ?? 0;
        public int GetHeight(int id) => Store.Get(id)?.Height ?? 0;
        public float GetHorizontalResolution(int id) => Store.Get(id)?.HorizontalResolution ?? 0;
        public float GetVerticalResolution(int id) => Store.Get(id)?.VerticalResolution ?? 0;
        public Bitmap GetBitmapFromGdPictureImage(int id) => Store.Get(id) == null ? null : new Bitmap(Store.Get(id));

        public int TiffGetPageCount(int id)
        {
            var i = Store.Get(id);
            return i == null ? 0 : i.GetFrameCount(FrameDimension.Page);
        }

        /// <summary>Pages are numbered from 1.</summary>
        public GdPictureStatus TiffSelectPage(int id, int page)
        {
            var i = Store.Get(id);
            if (i == null || page < 1 || page > TiffGetPageCount(id)) return GdPictureStatus.InvalidParameter;
            i.SelectActiveFrame(FrameDimension.Page, page - 1);
            return GdPictureStatus.OK;
        }

        public int CreateThumbnailHQ(int id, int width, int height, Color background)
        {
            var src = Store.Get(id);
            if (src == null) return 0;
            return Store.Add(Fit(src, width, height, background));
        }

        /// <summary>src scaled to fit, centred in a width x height bitmap on the background colour.</summary>
        internal static Bitmap Fit(Image src, int width, int height, Color background)
        {
            double scale = Math.Min((double)width / src.Width, (double)height / src.Height);
            int w = Math.Max(1, (int)(src.Width * scale)), h = Math.Max(1, (int)(src.Height * scale));
            var b = new Bitmap(width, height, PixelFormat.Format32bppArgb);
            using (var g = Graphics.FromImage(b))
            {
                g.Clear(background);
                g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
                g.DrawImage(src, (width - w) / 2, (height - h) / 2, w, h);
            }
            return b;
        }

        // ---- PDF reading (PDFsharp) ----
        public int PdfReaderLoadFromFile(string path)
        {
            try { return Store.AddPdf(PdfReader.Open(path, PdfDocumentOpenMode.Import)); } catch (Exception) { return 0; }
        }

        public int PdfReaderGetPageCount(int pdf) => Store.Pdf(pdf)?.PageCount ?? 0;

        public bool PdfReaderSelectPage(int pdf, int page)
        {
            if (page < 1 || page > PdfReaderGetPageCount(pdf)) return false;
            selectedPage[pdf] = page;
            return true;
        }

        internal PdfPage SelectedPage(int pdf) =>
            Store.Pdf(pdf)?.Pages[(selectedPage.TryGetValue(pdf, out var p) ? p : 1) - 1];

        /// <summary>No text layer is read here.</summary>
        public string PdfReaderGetPageText(int pdf) => "";

        /// <summary>Image XObjects on the selected page.</summary>
        public int PdfReaderGetImageCount(int pdf)
        {
            var page = SelectedPage(pdf);
            var xobjects = page?.Resources?.Elements.GetDictionary("/XObject");
            if (xobjects == null) return 0;
            int n = 0;
            foreach (var key in xobjects.Elements.Keys)
                if ((xobjects.Elements.GetReference(key)?.Value as PdfDictionary)?.Elements.GetName("/Subtype") == "/Image") n++;
            return n;
        }

        /// <summary>The embedded image as a page-sized plain image (images are not decoded here).</summary>
        public int PdfReaderExtractImage(int pdf, int index)
        {
            if (index < 1 || index > PdfReaderGetImageCount(pdf)) return 0;
            return Store.Add(Store.BlankPage(SelectedPage(pdf), 200));
        }

        public void PdfReaderCloseDocument(int pdf) { Store.ClosePdf(pdf); }

        /// <summary>The selected page as a plain white image at the given resolution (no renderer here).</summary>
        public int PdfReaderRenderPageToGdPictureImage(int pdf, int dpi, bool renderFormFields)
        {
            var page = SelectedPage(pdf);
            return page == null ? 0 : Store.Add(Store.BlankPage(page, dpi));
        }

        public GdPictureStatus SaveAsTIFF(int id, string path, TiffCompression compression)
        {
            var i = Store.Get(id);
            if (i == null) return GdPictureStatus.InvalidParameter;
            var codec = Array.Find(ImageCodecInfo.GetImageEncoders(), c => c.MimeType == "image/tiff");
            var ps = new EncoderParameters(1);
            ps.Param[0] = new EncoderParameter(Encoder.Compression, (long)(compression == TiffCompression.TiffCompressionNONE ? EncoderValue.CompressionNone
                : compression == TiffCompression.TiffCompressionCCITT4 ? EncoderValue.CompressionCCITT4 : EncoderValue.CompressionLZW));
            try { using (var b = new Bitmap(i)) b.Save(path, codec, ps); return GdPictureStatus.OK; }
            catch (Exception) { return GdPictureStatus.GenericError; }
        }

        // ---- TWAIN: the scanner is a device stand-in ----
        bool twainOpen;
        /// <summary>
        /// The window handle is ignored and no device is opened, so this always returns true,
        /// whereas the real library opens the default source through the TWAIN data source manager
        /// and can fail when no scanner is installed.
        /// </summary>
        public bool TwainOpenDefaultSource(IntPtr hwnd) { twainOpen = true; return true; }
        /// <summary>
        /// Here, and in the two setters below, the argument is ignored and the answer only tells
        /// whether a source was opened, whereas the real library sets the capability on the device.
        /// </summary>
        public bool TwainSetHideUI(bool hide) => twainOpen;
        public bool TwainSetAutomaticDeskew(bool deskew) => twainOpen;
        public bool TwainSetMultiTransfer(bool multi) => twainOpen;

        /// <summary>One plain white letter-size page at 200 dpi from the open source; 0 when no source is open.</summary>
        public int TwainAcquireToGdPictureImage(IntPtr hwnd)
        {
            if (!twainOpen) return 0;
            var b = new Bitmap(1700, 2200, PixelFormat.Format24bppRgb);
            using (var g = Graphics.FromImage(b)) g.Clear(Color.White);
            b.SetResolution(200, 200);
            return Store.Add(b);
        }

        public bool TwainCloseSource() { bool was = twainOpen; twainOpen = false; return was; }
        public bool TwainCloseSourceManager(IntPtr hwnd) { twainOpen = false; return true; }

        // ---- multipage TIFF writing ----
        public GdPictureStatus TiffSaveAsMultiPageFile(int id, string path, TiffCompression compression)
        {
            var i = Store.Get(id);
            if (i == null) return GdPictureStatus.InvalidParameter;
            multipage[id] = (path, new List<Image> { new Bitmap(i) });
            return GdPictureStatus.OK;
        }

        public GdPictureStatus TiffAddToMultiPageFile(int id, int pageId)
        {
            var page = Store.Get(pageId);
            if (!multipage.ContainsKey(id) || page == null) return GdPictureStatus.InvalidParameter;
            multipage[id].pages.Add(new Bitmap(page));
            return GdPictureStatus.OK;
        }

        public GdPictureStatus TiffCloseMultiPageFile(int id)
        {
            if (!multipage.TryGetValue(id, out var m)) return GdPictureStatus.InvalidParameter;
            multipage.Remove(id);
            var codec = Array.Find(ImageCodecInfo.GetImageEncoders(), c => c.MimeType == "image/tiff");
            var ps = new EncoderParameters(1);
            ps.Param[0] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.MultiFrame);
            var first = m.pages[0];
            first.Save(m.path, codec, ps);
            ps.Param[0] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.FrameDimensionPage);
            for (int k = 1; k < m.pages.Count; k++) first.SaveAdd(m.pages[k], ps);
            ps.Param[0] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.Flush);
            first.SaveAdd(ps);
            foreach (var p in m.pages) p.Dispose();
            return GdPictureStatus.OK;
        }
    }

    /// <summary>The viewer control: shows one page of an image or PDF document, scaled by the zoom mode and
    /// rotated as asked; a PDF page shows as a plain white page of its size (no renderer here).</summary>
    public class GdViewer : System.Windows.Forms.Control
    {
        public delegate void PageDisplayedEventHandler();
        public delegate void PdfPasswordRequestEventHandler(ref string PassWord);
        public event PageDisplayedEventHandler PageDisplayed;
        public event PdfPasswordRequestEventHandler PdfPasswordRequest;

        PdfDocument pdf;
        Image image;
        bool ownImage;
        int current;
        readonly Dictionary<int, List<RotateFlipType>> rotations = new Dictionary<int, List<RotateFlipType>>();
        ViewerZoomMode zoomMode = ViewerZoomMode.FitPage;
        double zoom = 1;

        /// <summary>
        /// From here through ZoomCenterAtMousePosition, every setting except LockViewer is only
        /// stored and never changes how this stub draws or behaves, whereas the real viewer applies
        /// such settings as gamma, scroll bars and mouse modes.
        /// </summary>
        public bool PDFShowDialogForPassword { get; set; }
        public bool SilentMode { get; set; }
        public bool AnimateGIF { get; set; }
        public bool ContinuousViewMode { get; set; }
        public DisplayQuality DisplayQuality { get; set; }
        public bool DisplayQualityAuto { get; set; }
        public ViewerDocumentAlignment DocumentAlignment { get; set; }
        public ViewerDocumentPosition DocumentPosition { get; set; }
        public bool EnableMenu { get; set; }
        public bool EnableMouseWheel { get; set; }
        public bool ForceScrollBars { get; set; }
        public bool ForceTemporaryModeForImage { get; set; }
        public bool ForceTemporaryModeForPDF { get; set; }
        public float Gamma { get; set; }
        public bool IgnoreDocumentResolution { get; set; }
        public bool KeepDocumentPosition { get; set; }
        public bool LockViewer { get; set; }
        public MouseButton MouseButtonForMouseMode { get; set; }
        public ViewerMouseMode MouseMode { get; set; }
        public ViewerMouseWheelMode MouseWheelMode { get; set; }
        public bool OptimizeDrawingSpeed { get; set; }
        public bool PdfDisplayFormField { get; set; }
        public bool PdfEnableLinks { get; set; }
        public Color RectBorderColor { get; set; }
        public int RectBorderSize { get; set; }
        public bool RectIsEditable { get; set; }
        public bool RegionsAreEditable { get; set; }
        public bool ScrollBars { get; set; }
        public short ScrollLargeChange { get; set; }
        public short ScrollSmallChange { get; set; }
        public bool ZoomCenterAtMousePosition { get; set; }
        /// <summary>Percent added or taken away by ZoomIN and ZoomOUT.</summary>
        public int ZoomStep { get; set; } = 25;

        /// <summary>An image handed in by id shows its active page only; an image file shows all its pages.</summary>
        public int PageCount => pdf?.PageCount ?? (image == null ? 0 : ownImage ? image.GetFrameCount(FrameDimension.Page) : 1);
        public int CurrentPage => PageCount == 0 ? 0 : current;

        /// <summary>Size in pixels of the shown page (PDF pages at 96 dpi), after rotation.</summary>
        public int PageWidth { get { using (var b = PageBitmap(current)) return b?.Width ?? 0; } }
        public int PageHeight { get { using (var b = PageBitmap(current)) return b?.Height ?? 0; } }

        public ViewerZoomMode ZoomMode { get => zoomMode; set { zoomMode = value; Invalidate(); } }
        public double Zoom { get => zoom; set { if (value > 0) { zoom = value; zoomMode = ViewerZoomMode.Custom; Invalidate(); } } }

        public void SetLicenseNumber(string key) { }

        public GdPictureStatus DisplayFromGdPictureImage(int id)
        {
            var i = Store.Get(id);
            if (i == null) return GdPictureStatus.InvalidParameter;
            CloseDocument();
            image = i;
            return Shown();
        }

        public GdPictureStatus DisplayFromFile(string path)
        {
            if (!File.Exists(path)) return GdPictureStatus.FileNotFound;
            CloseDocument();
            if (Path.GetExtension(path).ToLowerInvariant() == ".pdf")
            {
                try
                {
                    pdf = PdfReader.Open(path, PdfDocumentOpenMode.Import, args =>
                    {
                        string pw = "";
                        PdfPasswordRequest?.Invoke(ref pw);
                        args.Password = pw;
                        args.Abort = string.IsNullOrEmpty(pw);
                    });
                }
                catch (Exception) { return GdPictureStatus.GenericError; }
            }
            else
            {
                // Read from a copy of the bytes: the file stays free and a multipage TIFF keeps its pages.
                try { image = Image.FromStream(new MemoryStream(File.ReadAllBytes(path))); }
                catch (Exception) { return GdPictureStatus.UnsupportedFormat; }
                ownImage = true;
            }
            return Shown();
        }

        public GdPictureStatus DisplayFromPDFHandle(int pdfId)
        {
            var d = Store.Pdf(pdfId);
            if (d == null) return GdPictureStatus.GenericError;
            CloseDocument();
            pdf = d;
            return Shown();
        }

        GdPictureStatus Shown()
        {
            current = 1;
            Invalidate();
            PageDisplayed?.Invoke();
            return GdPictureStatus.OK;
        }

        /// <summary>A white page of the page's size at the given resolution (no renderer here).</summary>
        public int PdfRenderPageToGdPictureImage(int dpi, int page)
        {
            if (pdf == null || page < 1 || page > pdf.PageCount) return 0;
            return Store.Add(Store.BlankPage(pdf.Pages[page - 1], dpi));
        }

        public void CloseDocument()
        {
            if (ownImage) image?.Dispose();
            pdf = null; image = null; ownImage = false; current = 0; scroll = Point.Empty;
            regions.Clear();
            rotations.Clear();
            Invalidate();
        }

        // ---- pages ----
        public GdPictureStatus DisplayPage(int page)
        {
            if (page < 1 || page > PageCount) return GdPictureStatus.InvalidParameter;
            current = page;
            if (!LockViewer) Invalidate();
            PageDisplayed?.Invoke();
            return GdPictureStatus.OK;
        }

        public GdPictureStatus DisplayFirstPage() => DisplayPage(1);
        public GdPictureStatus DisplayLastPage() => DisplayPage(PageCount);
        public GdPictureStatus DisplayNextPage() => DisplayPage(current + 1);
        public GdPictureStatus DisplayPreviousPage() => DisplayPage(current - 1);

        /// <summary>Rotates or flips the shown page.</summary>
        public void Rotate(RotateFlipType rotation)
        {
            if (CurrentPage == 0) return;
            if (!rotations.TryGetValue(current, out var list)) rotations[current] = list = new List<RotateFlipType>();
            list.Add(rotation);
            Invalidate();
            PageDisplayed?.Invoke();
        }

        /// <summary>The page as a new bitmap (PDF pages white at 96 dpi), with its rotations; null when there is no such page.</summary>
        Bitmap PageBitmap(int page)
        {
            if (page < 1 || page > PageCount) return null;
            Bitmap b;
            if (pdf != null) b = Store.BlankPage(pdf.Pages[page - 1], 96);
            else
            {
                if (ownImage && PageCount > 1) image.SelectActiveFrame(FrameDimension.Page, page - 1);
                b = new Bitmap(image);
            }
            if (rotations.TryGetValue(page, out var list))
            {
                // Turned as a 32-bit copy: libgdiplus fails on RotateFlip of some 24-bit bitmaps.
                var c = new Bitmap(b.Width, b.Height, PixelFormat.Format32bppArgb);
                using (var g = Graphics.FromImage(c)) g.DrawImage(b, 0, 0, b.Width, b.Height);
                b.Dispose(); b = c;
                foreach (var r in list) b.RotateFlip(r);
            }
            return b;
        }

        // ---- zoom ----
        double FitScale(Size page)
        {
            if (page.Width == 0 || page.Height == 0) return 1;
            switch (zoomMode)
            {
                case ViewerZoomMode.FitPage: return Math.Min((double)ClientSize.Width / page.Width, (double)ClientSize.Height / page.Height);
                case ViewerZoomMode.FitWidth: return (double)ClientSize.Width / page.Width;
                case ViewerZoomMode.ActualSize: return 1;
                default: return zoom;
            }
        }

        public void ZoomIN() { ZoomBy(1 + ZoomStep / 100.0); }
        public void ZoomOUT() { ZoomBy(1 / (1 + ZoomStep / 100.0)); }

        void ZoomBy(double factor)
        {
            using (var b = PageBitmap(current)) if (b != null) zoom = FitScale(b.Size);
            Zoom = zoom * factor;
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); Invalidate(); }

        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            e.Graphics.Clear(BackColor);
            using (var b = PageBitmap(current))
            {
                if (b == null) return;
                double scale = FitScale(b.Size);
                int w = Math.Max(1, (int)(b.Width * scale)), h = Math.Max(1, (int)(b.Height * scale));
                var r = new Rectangle(Math.Max(0, (ClientSize.Width - w) / 2) - scroll.X, -scroll.Y, w, h);
                e.Graphics.DrawImage(b, r);
                e.Graphics.DrawRectangle(Pens.Black, r);
                foreach (var (rect, color) in regions)
                    using (var brush = new SolidBrush(color))
                        e.Graphics.FillRectangle(brush, r.X + (int)(rect.X * scale), r.Y + (int)(rect.Y * scale), (int)(rect.Width * scale), (int)(rect.Height * scale));
            }
        }

        // ---- search and regions (frmpdfFind) ----
        readonly List<(Rectangle rect, Color color)> regions = new List<(Rectangle, Color)>();
        Point scroll;

        /// <summary>No text layer is read from PDF pages here, so no occurrence is ever found.</summary>
        public bool PdfSearchText(string text, int occurrence, bool caseSensitive) => false;

        /// <summary>The area selected on the document: none here (no selection is made without a found text).</summary>
        public void GetRectCoordinatesOnDocument(ref int left, ref int top, ref int width, ref int height) { left = top = width = height = 0; }

        public int ARGB(int alpha, int red, int green, int blue) => Color.FromArgb(alpha, red, green, blue).ToArgb();

        /// <summary>A highlighted rectangle in page pixels, drawn over the page.</summary>
        public int AddRegion(string name, int left, int top, int width, int height, ForegroundMixMode mode, int color)
        {
            // The name and the mix mode are ignored, and the colour is drawn at a fixed alpha of
            // 96 over the page, whereas the real viewer blends the region using the given mix
            // mode.
            regions.Add((new Rectangle(left, top, width, height), Color.FromArgb(96, Color.FromArgb(color))));
            Invalidate();
            return regions.Count;
        }

        public void RemoveAllRegions() { regions.Clear(); Invalidate(); }
        public void SetVScrollBarPosition(int position) { scroll.Y = Math.Max(0, position); Invalidate(); }
        public void SetHScrollBarPosition(int position) { scroll.X = Math.Max(0, position); Invalidate(); }

        // ---- thumbnails and images ----
        /// <summary>A thumbnail of the page, fitted into width x height on the background colour.</summary>
        public int GetPageThumbnail(int width, int height, int page, Color background)
        {
            using (var b = PageBitmap(page))
            {
                if (b == null) return 0;
                return Store.Add(GdPictureImaging.Fit(b, width, height, background));
            }
        }

        public void ReleaseGdPictureImage(int id) { Store.Release(id); }

        // ---- printing ----
        string printName = "";
        public void PrintSetDocumentName(string name) { printName = name ?? ""; }

        /// <summary>Asks for a printer and prints every page fitted to the printable area.</summary>
        public void PrintDialogFit(System.Windows.Forms.IWin32Window owner)
        {
            if (PageCount == 0) return;
            using (var doc = new System.Drawing.Printing.PrintDocument { DocumentName = printName })
            using (var dlg = new System.Windows.Forms.PrintDialog { Document = doc, UseEXDialog = true })
            {
                int next = 1;
                doc.BeginPrint += (s, e) => next = 1;
                doc.PrintPage += (s, e) =>
                {
                    using (var b = PageBitmap(next))
                    {
                        var m = e.MarginBounds;
                        double scale = Math.Min((double)m.Width / b.Width, (double)m.Height / b.Height);
                        e.Graphics.DrawImage(b, m.X, m.Y, (int)(b.Width * scale), (int)(b.Height * scale));
                    }
                    e.HasMorePages = ++next <= PageCount;
                };
                if (dlg.ShowDialog(owner) == System.Windows.Forms.DialogResult.OK) doc.Print();
            }
        }
    }
}
