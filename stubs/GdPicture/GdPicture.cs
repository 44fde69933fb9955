// Stand-in for GdPicture.NET (imaging and PDF viewer toolkit), written from the members 012_ValreZa and
// 014_VeldaLix call. Images are System.Drawing bitmaps behind integer ids; TIFF files are read and written
// through System.Drawing, PDF files are opened and counted through PDFsharp. Rendering a PDF page is plain
// (no renderer here: a white page of the right size) and no text is read from PDF pages.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace GdPicture
{
    public enum GdPictureStatus { OK = 0, GenericError = 1, InvalidParameter = 2, FileNotFound = 10, UnsupportedFormat = 11 }

    public enum TiffCompression { TiffCompressionAUTO = 65536, TiffCompressionNONE = 1, TiffCompressionCCITT4 = 4, TiffCompressionLZW = 5 }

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
            double scale = Math.Min((double)width / src.Width, (double)height / src.Height);
            int w = Math.Max(1, (int)(src.Width * scale)), h = Math.Max(1, (int)(src.Height * scale));
            var b = new Bitmap(width, height, PixelFormat.Format32bppArgb);
            using (var g = Graphics.FromImage(b))
            {
                g.Clear(background);
                g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic;
                g.DrawImage(src, (width - w) / 2, (height - h) / 2, w, h);
            }
            return Store.Add(b);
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
            var first = (Bitmap)m.pages[0];
            first.Save(m.path, codec, ps);
            ps.Param[0] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.FrameDimensionPage);
            for (int k = 1; k < m.pages.Count; k++) first.SaveAdd(m.pages[k], ps);
            ps.Param[0] = new EncoderParameter(Encoder.SaveFlag, (long)EncoderValue.Flush);
            first.SaveAdd(ps);
            foreach (var p in m.pages) p.Dispose();
            return GdPictureStatus.OK;
        }
    }

    /// <summary>The viewer control; showing a document is plain.</summary>
    public class GdViewer : System.Windows.Forms.Control
    {
        public delegate void PageDisplayedEventHandler();
        public delegate void PdfPasswordRequestEventHandler(ref string PassWord);
        public event PageDisplayedEventHandler PageDisplayed;
        public event PdfPasswordRequestEventHandler PdfPasswordRequest;
        PdfDocument pdf;
        public bool PDFShowDialogForPassword { get; set; }
        public bool SilentMode { get; set; }
        public int PageCount => pdf?.PageCount ?? (shown != 0 ? 1 : 0);
        int shown;

        public void SetLicenseNumber(string key) { }

        public GdPictureStatus DisplayFromGdPictureImage(int id)
        {
            if (Store.Get(id) == null) return GdPictureStatus.InvalidParameter;
            pdf = null; shown = id;
            return GdPictureStatus.OK;
        }

        public GdPictureStatus DisplayFromFile(string path)
        {
            try { pdf = PdfReader.Open(path, PdfDocumentOpenMode.Import); return GdPictureStatus.OK; }
            catch (Exception) { return GdPictureStatus.GenericError; }
        }

        public GdPictureStatus DisplayFromPDFHandle(int pdfId)
        {
            pdf = Store.Pdf(pdfId);
            return pdf == null ? GdPictureStatus.GenericError : GdPictureStatus.OK;
        }

        /// <summary>A white page of the page's size at the given resolution (no renderer here).</summary>
        public int PdfRenderPageToGdPictureImage(int dpi, int page)
        {
            if (pdf == null || page < 1 || page > pdf.PageCount) return 0;
            return Store.Add(Store.BlankPage(pdf.Pages[page - 1], dpi));
        }

        public void CloseDocument() { pdf = null; shown = 0; }
    }
}
